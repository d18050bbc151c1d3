#!/usr/bin/env bash
# Starts the survey plug-in (part 005) in the host runner; typed commands come on standard input.
# The plug-in reads its data path from the registry, which Mono keeps in files: a registry of this run is made
# under a temporary folder with the data path of this project (005_AcadExtensionApplication/data).
# Paths in data/NUMERIC.dat are relative to the repository's root, where the runner starts.
set -euo pipefail
cd "$(dirname "$0")/.."
reg=$(mktemp -d)
trap 'rm -rf "$reg"' EXIT
key="$reg/LocalMachine/software/dormelia/stringer cad 2013"
mkdir -p "$key"
printf '<values>\n<value name="dataPath" type="string">%s</value>\n</values>\n' "$PWD/005_AcadExtensionApplication/data" > "$key/values.xml"
plugin=${PLUGIN:-"005_AcadExtensionApplication/src/bin/Debug/net48/AcadExtensionApplication Survey 2013.dll"}
# The survey plug-in calls into the design library's state (surfaces), so the host loads part 001 beside it.
library=001_torriRia/src/bin/Debug/net48/torriRia.dll
MONO_REGISTRY_PATH="$reg" MONO_IOMAP=all xvfb-run -a mono stubs/HostRunner/bin/Debug/net48/HostRunner.exe "$plugin" "$library" "$@"
