#!/bin/sh
# Starts the program in a new scratch folder that holds the seeded registry, profile and fax
# package folders of stubs/ (see README.md), so that the checkout stays clean.
set -e
cd "$(dirname "$0")"
dotnet build -v q src/ZenveTor.vbproj
exe="$PWD/src/bin/Debug/net48/ZenveTor.exe"
work=$(mktemp -d)
cp stubs/seed/* "$work"
mkdir -p "$work/SfCs/Install" "$work/SfCs/Ctrl/SendMis" "$work/SfCs/Data/Print"
cd "$work"
echo "Work folder: $work"
if [ -n "$DISPLAY" ]; then exec mono "$exe"; else exec xvfb-run -a mono "$exe"; fi
