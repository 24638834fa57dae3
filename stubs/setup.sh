#!/bin/sh
# Builds the stand-ins and lays out build/: the update server's site (the self-updater, the school
# app's package) and an installed school app (build/apps/GalmelioAlunos) at a lower version.
set -e
cd "$(dirname "$0")/.."
for p in WebServer AutoUpdate Sc; do dotnet build -c Release --nologo -v q stubs/$p/$p.vbproj; done
dotnet build -c Release --nologo -v q stubs/SchoolApp/SchoolApp.vbproj -p:Version=1.0.0.0 -o build/schoolapp-1.0
dotnet build -c Release --nologo -v q stubs/SchoolApp/SchoolApp.vbproj -p:Version=1.2.0.0 -o build/schoolapp-1.2
rm -rf build/site build/pkg build/apps
mkdir -p build/site/updater build/site/GalmelioAlunos build/pkg/bin build/apps/GalmelioAlunos/bin
cp stubs/AutoUpdate/bin/Release/net48/AutoUpdate.exe build/site/updater/
cp build/schoolapp-1.2/GalmelioAlunos.dll build/pkg/bin/
(cd build/pkg && zip -qr ../site/GalmelioAlunos/GalmelioAlunos.zip bin)
cp stubs/SchoolApp/Web.config build/apps/GalmelioAlunos/
cp build/schoolapp-1.0/GalmelioAlunos.dll build/apps/GalmelioAlunos/bin/
