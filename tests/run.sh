#!/bin/sh
# Installs what is missing, builds, and runs the tests under Mono and Xvfb.
set -e
cd "$(dirname "$0")"
command -v mono >/dev/null && command -v xvfb-run >/dev/null && command -v xdotool >/dev/null && [ -f /usr/include/X11/Xlib.h ] ||
  { apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb xdotool libx11-dev; }
dotnet build -c Release
cp "$(dotnet nuget locals global-packages -l | cut -d' ' -f2)"xunit.runner.console/2.9.3/tools/net48/* bin/Release/net48/
cd bin/Release/net48
MONO_IOMAP=all MONO_WINFORMS_XIM_STYLE=disabled xvfb-run -a mono xunit.console.exe Winlaunch.Tests.dll -parallel none -noshadow -appdomains required
