''' <summary>
''' Single place for brand strings used by trial storage & license UI.
''' </summary>
Friend Module TrialBrand
    ' MUST MATCH AssemblyCompany
    Friend Const CompanyName As String = "DalroVo"

    ' MUST MATCH AssemblyProduct
    Friend Const ProductName As String = "Court Date Calculator"
End Module
