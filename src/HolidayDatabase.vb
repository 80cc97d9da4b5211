Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json

' --- JSON model ---
<DataContract>
Public Class HolidayEntry
    ''' <summary>
    ''' Kept as text; only exact yyyy-MM-dd values survive cleaning and parsing.
    ''' </summary>
    <DataMember(Name:="date")> Public Property [date] As String
    <DataMember(Name:="name")> Public Property name As String
End Class

<DataContract>
Public Class HolidayDatabase
    ''' <summary>
    ''' DataContractJsonSerializer with default settings writes this dictionary as an array of
    ''' Key/Value objects, and the file must keep that shape to load.
    ''' </summary>
    <DataMember(Name:="years")> Public Property years As Dictionary(Of Integer, List(Of HolidayEntry))
End Class

' --- Runtime store with simple caching & helpers ---
Public Class HolidayStore
    Private ReadOnly _path As String
    ''' <summary>
    ''' After Load or Save every kept year holds at least one cleaned entry.
    ''' </summary>
    Private _db As New HolidayDatabase() With {.years = New Dictionary(Of Integer, List(Of HolidayEntry))}

    ''' <summary>date -> list of names</summary>
    Private _namesIndex As New Dictionary(Of Date, List(Of String))()
    ''' <summary>
    ''' 0 means no covered year; otherwise these are the lowest and highest year keys that have a
    ''' parseable date.
    ''' </summary>
    Private _coverageMinYear As Integer = 0
    Private _coverageMaxYear As Integer = 0
    ''' <summary>
    ''' Set when the file is there but could not be opened or read (locked, no access); Save then
    ''' leaves the file as it is, so its years are not lost.
    ''' </summary>
    Private _loadFailed As Boolean = False

    Public Sub New(path As String)
        _path = path
        ' A missing or corrupt file gives an empty store, and the next Save overwrites that file. A
        ' file that could not be opened or read gives an empty store that Save keeps in memory only.
        Load()
    End Sub

    ' --- Coverage accessors
    Public ReadOnly Property MinYear As Integer
        Get
            Return _coverageMinYear
        End Get
    End Property

    Public ReadOnly Property MaxYear As Integer
        Get
            Return _coverageMaxYear
        End Get
    End Property

    ' --- Query for a specific year ---
    Public Function GetEntriesForYear(year As Integer) As List(Of HolidayEntry)
        If _db Is Nothing OrElse _db.years Is Nothing Then Return New List(Of HolidayEntry)()
        Dim list As List(Of HolidayEntry) = Nothing
        If _db.years.TryGetValue(year, list) AndAlso list IsNot Nothing Then
            ' Return a shallow copy to prevent external mutation
            Return list.Select(Function(e) New HolidayEntry With {.date = e.date, .name = e.name}).ToList()
        End If
        Return New List(Of HolidayEntry)()
    End Function


    ' --- Replace/add a year (+save) ---
    Public Sub ReplaceYear(year As Integer, entries As IEnumerable(Of HolidayEntry))
        ' Entries are cleaned first, so blank names and malformed dates are dropped without error.
        If _db Is Nothing OrElse _db.years Is Nothing Then _db = New HolidayDatabase() With {.years = New Dictionary(Of Integer, List(Of HolidayEntry))()}
        Dim cleaned = CleanEntries(entries)
        If cleaned.Count = 0 Then
            ' Empty -> remove the year entirely
            If _db.years.ContainsKey(year) Then _db.years.Remove(year)
        Else
            _db.years(year) = cleaned
        End If
        ' Every call rewrites the whole file, then rebuilds the names index and coverage.
        Save()
    End Sub

    ' --- Enumerate all years present in DB ---
    Public Function GetAllYears() As IEnumerable(Of Integer)
        If _db Is Nothing OrElse _db.years Is Nothing Then Return Enumerable.Empty(Of Integer)()
        Return _db.years.Keys.OrderBy(Function(y) y)
    End Function

    Public Function GetHolidayDates(year As Integer) As HashSet(Of DateTime)
        Dim [set] As New HashSet(Of DateTime)()
        Dim list = GetEntriesForYear(year)
        For Each he In list
            Dim dt As Date
            ' Entries are not checked against the year key; the set holds each entry's own date.
            If Date.TryParseExact(he.date, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then
                [set].Add(dt.Date)
            End If
        Next
        Return [set]
    End Function

    ' --- BindingSource helper for UI grid edits ---
    Public Function BindingListForYear(year As Integer) As BindingSource
        ' The grid edits copies; changes reach the store only through ReplaceYear.
        Dim list = GetEntriesForYear(year)
        Dim bl As New System.ComponentModel.BindingList(Of HolidayEntry)(list)
        Return New BindingSource With {.DataSource = bl}
    End Function

    ''' <summary>
    ''' Returns all holiday names for the given date.
    ''' </summary>
    Public Function GetHolidayNamesForDate(d As Date) As List(Of String)
        Dim k = d.Date
        Dim list As List(Of String) = Nothing
        ' Keys are date-only, so any time on d is ignored.
        If _namesIndex.TryGetValue(k, list) AndAlso list IsNot Nothing Then Return list
        Return New List(Of String)()
    End Function

#Region "Load/Save"
    Private Sub Load()
        Try
            If File.Exists(_path) Then
                Using fs As FileStream = File.OpenRead(_path)
                    Dim ser As New DataContractJsonSerializer(GetType(HolidayDatabase))
                    Dim loaded = TryCast(ser.ReadObject(fs), HolidayDatabase)
                    If loaded IsNot Nothing AndAlso loaded.years IsNot Nothing Then
                        _db = loaded
                    Else
                        _db = New HolidayDatabase() With {.years = New Dictionary(Of Integer, List(Of HolidayEntry))()}
                    End If
                End Using
            Else
                _db = New HolidayDatabase() With {.years = New Dictionary(Of Integer, List(Of HolidayEntry))()}
            End If
        Catch ex As Exception
            _loadFailed = TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            _db = New HolidayDatabase() With {.years = New Dictionary(Of Integer, List(Of HolidayEntry))()}
        End Try

        ' Pruning runs before indexing, so the index and coverage see only cleaned entries.
        PruneEmptyOrInvalidYears()
        RebuildNamesIndex()
    End Sub

    Public Sub Save()
        If Not _loadFailed Then
            Directory.CreateDirectory(Path.GetDirectoryName(_path))
            ' File.Create truncates an existing file, so this write replaces the whole store.
            Using fs As FileStream = File.Create(_path)
                Dim ser As New DataContractJsonSerializer(GetType(HolidayDatabase))
                ser.WriteObject(fs, _db)
            End Using
        End If
        PruneEmptyOrInvalidYears()
        RebuildNamesIndex()
    End Sub
#End Region

#Region "Helpers"
    Private Function CleanEntries(entries As IEnumerable(Of HolidayEntry)) As List(Of HolidayEntry)
        Dim list As New List(Of HolidayEntry)()
        If entries Is Nothing Then Return list

        For Each he In entries
            If he Is Nothing Then Continue For
            ' Skip empty names
            If String.IsNullOrWhiteSpace(he.name) Then Continue For

            ' Validate & normalize date
            Dim d As Date
            ' The exact parse rejects forms like 2024-1-5 or a time part; several entries on one
            ' date are all kept.
            If Date.TryParseExact(he.date, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then
                list.Add(New HolidayEntry With {
                .date = d.ToString("yyyy-MM-dd"),
                .name = he.name
            })
            End If
        Next

        ' Sort by date asc (string of yyyy-MM-dd sorts properly)
        list.Sort(Function(a, b) String.CompareOrdinal(a.date, b.date))
        Return list
    End Function

    Private Sub PruneEmptyOrInvalidYears()
        If _db Is Nothing OrElse _db.years Is Nothing Then
            _db = New HolidayDatabase() With {.years = New Dictionary(Of Integer, List(Of HolidayEntry))()}
            _namesIndex.Clear()
            _coverageMinYear = 0
            _coverageMaxYear = 0
            Return
        End If

        ' ToList takes a snapshot of the pairs, so entries can be removed or replaced inside the
        ' loop.
        For Each kv In _db.years.ToList()
            Dim cleaned = CleanEntries(kv.Value)
            If cleaned.Count = 0 Then
                _db.years.Remove(kv.Key)
            Else
                _db.years(kv.Key) = cleaned
            End If
        Next
    End Sub

    Private Sub RebuildNamesIndex()
        _namesIndex = New Dictionary(Of Date, List(Of String))()
        Dim covered As New List(Of Integer)()
        If _db Is Nothing OrElse _db.years Is Nothing Then
            _coverageMinYear = 0
            _coverageMaxYear = 0
            Return
        End If
        For Each kv In _db.years
            Dim year = kv.Key
            Dim yearHasAtLeastOneValid As Boolean = False
            For Each he In kv.Value
                Dim d As Date
                If Date.TryParseExact(he.date, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then
                    yearHasAtLeastOneValid = True
                    Dim k = d.Date
                    Dim nameList As List(Of String) = Nothing
                    If Not _namesIndex.TryGetValue(k, nameList) OrElse nameList Is Nothing Then
                        nameList = New List(Of String)()
                        _namesIndex(k) = nameList
                    End If
                    ' avoid duplicates (case-insensitive)
                    If Not nameList.Any(Function(s) s.Equals(he.name, StringComparison.OrdinalIgnoreCase)) Then
                        ' The first spelling wins: New Year followed by NEW YEAR keeps only New
                        ' Year.
                        nameList.Add(he.name)
                    End If
                End If
            Next
            ' A year counts toward coverage only if at least one of its entries parses.
            If yearHasAtLeastOneValid Then covered.Add(year)
        Next
        If covered.Count = 0 Then
            _coverageMinYear = 0
            _coverageMaxYear = 0
        Else
            _coverageMinYear = covered.Min()
            _coverageMaxYear = covered.Max()
        End If
    End Sub

    ''' <summary>Enumerates Date + Name pairs for all dates covered by the DB.</summary>
    Public Function EnumerateAllEntries() As IEnumerable(Of (Date, String))
        Dim list As New List(Of (Date, String))()
        ' Years between MinYear and MaxYear with no entries add nothing; a date with two names
        ' yields two pairs.
        If MinYear = 0 OrElse MaxYear = 0 Then Return list

        For y = MinYear To MaxYear
            For Each d In GetHolidayDates(y)
                For Each nm In GetHolidayNamesForDate(d)
                    list.Add((d.Date, nm))
                Next
            Next
        Next
        Return list
    End Function
#End Region
End Class
