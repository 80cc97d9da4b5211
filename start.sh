#!/usr/bin/env bash
# Starts Court Date Calculator under Mono, or runs the command given in the same setting: a virtual
# display when DISPLAY is unset, a CUPS server with a cups-pdf queue named PDF, the Desktop folder
# the licence request is written to, and stubs/ on PATH.
set -e
cd "$(dirname "$0")"
if [ -z "${DISPLAY:-}" ]; then
    export DISPLAY=:99
    if ! { [ -e /tmp/.X99-lock ] && kill -0 "$(tr -d ' ' < /tmp/.X99-lock)" 2>/dev/null; }; then
        Xvfb :99 -screen 0 2560x1440x24 >/dev/null 2>&1 &
        sleep 2
    fi
fi
lpstat -r 2>/dev/null | grep -q "scheduler is running" || { cupsd; sleep 2; }
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
mkdir -p "$HOME/Desktop"
export PATH="$PWD/stubs:$PATH"
if [ $# -gt 0 ]; then exec "$@"; fi
dotnet build src -nologo -v q
exec mono src/bin/Debug/net48/CourtDateCalc.exe
