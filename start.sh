#!/usr/bin/env bash
# Builds SydeLix and starts it with the device stand-in on COM1 and an X display.
set -e
cd "$(dirname "$0")"
dotnet build src/SydeLix.vbproj -nologo -v q
dotnet build stubs/DeviceStandIn/DeviceStandIn.vbproj -nologo -v q
source ./services.sh
cd src/bin/Debug/net48
mono ../../../../stubs/DeviceStandIn/bin/Debug/net48/DeviceStandIn.exe COM1 ../../../../stubs/DeviceStandIn/device.txt &
standin=$!
trap 'kill $standin' EXIT
sleep 1
mono SydeLix.exe
