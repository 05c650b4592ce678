#!/bin/sh
# Builds NiftyFTP, puts the shipped settings files into the ApplicationData folder
# where they are missing, and starts it under Mono; paths named go into "Files to Send".
root="$(cd "$(dirname "$0")" && pwd)"
dotnet build "$root/src/NiftyFTP.vbproj" -c Release -v q -nologo || exit 1
settings="${XDG_CONFIG_HOME:-$HOME/.config}/NiftyFTP"
mkdir -p "$settings"
cp -n "$root/src/AppSettings.xml" "$root/src/SiteInfo.xml" "$settings/"
MONO_IOMAP=all exec mono "$root/src/bin/Release/net48/NiftyFTP.exe" "$@"
