#!/usr/bin/env bash
# Starts SDRDataTransfer under Mono, with the stand-in of the maker's website (stubs/website) on this machine.
set -e
cd "$(dirname "$0")"
dotnet build src/projPowerSDRDataTransfer.vbproj -c Release -v q -nologo
bin=src/bin/Release/net48

# What the installer does on Windows:  the setup data into the data folder (CommonApplicationData is /usr/share)
data="/usr/share/MiroLix Systems/SDRDataTransfer"
mkdir -p "$data" "$HOME/Desktop"
[ -f "$data/SDRDataTransfer.xml" ] || [ -f "$data/SDRDataTransfer(Backup).xml" ] || cp "$bin/SDRDataTransfer.xml" "$data/"

# The website stand-in serves the latest installation package:  this build
cp "$bin/SDRDataTransfer.exe" stubs/website/SDRDataTransferSetup.exe
if ! (exec 3<>/dev/tcp/127.0.0.1/8765) 2>/dev/null; then
  nohup python3 -m http.server 8765 --bind 127.0.0.1 --directory stubs/website >/dev/null 2>&1 &
  sleep 1
fi

export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then mono "$bin/SDRDataTransfer.exe"; else xvfb-run -a mono "$bin/SDRDataTransfer.exe"; fi
