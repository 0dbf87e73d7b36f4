#!/bin/sh
# Starts the stand-in for the host program (stubs/Host, built into stubs/bin) with the stand-ins for regedit.exe and
# explorer.exe on PATH: stubs/host.sh list | get CLASS | set CLASS on|off|N | select CLASS I | launch CLASS | icons | launch-icon NAME
here=$(cd "$(dirname "$0")" && pwd)
PATH="$here/path:$PATH" exec mono "$here/bin/Host.exe" "$@"
