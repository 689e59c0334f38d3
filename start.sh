#!/bin/bash
# Starts the program: the host example plays PowerPoint's part and loads the add-in, with the video
# service stand-in. With no display, it runs on a virtual one.
set -e
cd "$(dirname "$0")"
dotnet build TruveoVideoPPT2k7.slnx -v quiet -nologo > /dev/null
display=()
[ -n "$DISPLAY" ] || display=(xvfb-run -a)
exec stubs/with-service.sh "${display[@]}" mono stubs/Host/bin/Debug/net48/Host.exe
