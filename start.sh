#!/usr/bin/env bash
# Starts one program under Mono:  bash start.sh CX4 [l:<tables>] [s:<source>] [d:<destination>] [r] [e]
#                                 bash start.sh CXSetup [<setup-media folder>]
# Without a DISPLAY it starts Xvfb on :99 and leaves it running for screenshots.
set -euo pipefail
top=$(cd "$(dirname "$0")" && pwd)
program=$1; shift
bash "$top/install.sh"
project=$(ls "$top"/0*_"$program"/src/"$program".vbproj)
dotnet build "$project" -c Release -nologo -v quiet >/dev/null
if [ -z "${DISPLAY:-}" ]; then
    export DISPLAY=:99
    if [ ! -e /tmp/.X11-unix/X99 ]; then
        Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
        echo "Xvfb started on :99 (pid $!)"
        sleep 1
    fi
fi
export MONO_IOMAP=all
exe="$(dirname "$project")/bin/Release/net48/$program.exe"
if [ "$program" = CXSetup ]; then
    source "$top/stubs/env.sh"
    cd "${1:-.}"
    exec mono "$exe"
fi
exec mono "$exe" "$@"
