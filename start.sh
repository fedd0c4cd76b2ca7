#!/usr/bin/env bash
# Starts FenestrationEd2 as a user runs it, with the stand-ins in stubs/: the licence server
# stand-in on 127.0.0.1 (port LICENSE_PORT, 8765 by default), the CAD host stand-in's registry
# values and folders, the LicenseServer setting pointed at the stand-in. Headless: xvfb-run -a ./start.sh
set -e
cd "$(dirname "$0")"
for p in src stubs/LicenseServer stubs/CadHost; do dotnet build "$p" --nologo -v q -clp:NoSummary; done
port=${LICENSE_PORT:-8765}
mono stubs/LicenseServer/bin/Debug/net48/LicenseServer.exe "$port" &
trap "kill $!" EXIT
cd src/bin/Debug/net48
sed -i "/name=\"LicenseServer\"/,/<\/value>/s#<value>.*</value>#<value>http://127.0.0.1:$port/</value>#" FenestrationEd2.exe.config
MONO_IOMAP=all mono ../../../../stubs/CadHost/bin/Debug/net48/CadHost.exe AutoCAD
MONO_IOMAP=all mono FenestrationEd2.exe
