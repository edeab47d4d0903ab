#!/usr/bin/env bash
# Builds the three sites (into each src/bin/) and the two test projects.
set -euo pipefail
cd "$(dirname "$0")/.."
export DOTNET_NOLOGO=1 DOTNET_CLI_TELEMETRY_OPTOUT=1
for project in \
  001_Grid3xNET1VB/src/Grid3xNET1VB.vbproj \
  002_TelerikGridExamplesVBNET/src/TelerikGridExamplesVBNET.vbproj \
  003_TelerikGridExamplesCSharp/src/TelerikGridExamplesCSharp.csproj \
  tests/VBTests/VBTests.vbproj \
  tests/CSharpTests/CSharpTests.csproj; do
  echo "== build $project"
  # no build servers left running afterwards
  dotnet build "$project" -nologo -v q -nodeReuse:false -p:UseSharedCompilation=false
done
