#!/bin/bash
# Starts the program with the instrument stand-in: bash run.sh [6300|6305]
# The stand-in listens on a free loopback port and COM1 points at it. Each line typed in this
# terminal is the absorbance of the sample now in the cell (e.g. 0.25).
set -e
cd "$(dirname "$0")"
model=${1:-6305}
dotnet build src/namSyrono.vbproj -nologo -v q -clp:ErrorsOnly
dotnet build stubs/instrument/Instrument.vbproj -nologo -v q -clp:ErrorsOnly
bash stubs/printer.sh
if [ -z "$DISPLAY" ]; then Xvfb :99 -screen 0 1280x1024x24 & export DISPLAY=:99; fi
for port in $(seq 7001 7099); do (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null || break; done
mono stubs/instrument/bin/Debug/net48/Instrument.exe "$model" "$port" <&0 &
standin=$!
trap 'kill $standin' EXIT
sleep 1
COM1=127.0.0.1:$port MONO_IOMAP=all mono src/bin/Debug/net48/namSyrono.exe
