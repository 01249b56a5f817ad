#!/bin/bash
# Registers the compiler stand-in on this machine where the IDE looks for it (ModulGlobal.CompilerPfade_Lesen):
# copies the built TiCoCompiler.exe as TiCoBasicCompiler.exe into an all-upper-case folder (the lookup upper-cases the folder) and writes the
# HKLM value SOFTWARE\Pelrolin Meßtechnik GmbH\ADwin\TiCoBasic into Mono's registry. Needs root (HKLM).
# Usage: register.sh [built TiCoCompiler.exe] [folder]; defaults: bin/Debug/TiCoCompiler.exe beside this script, /ADWIN/TICOBASIC.
set -e
exe="${1:-$(dirname "$0")/bin/Debug/TiCoCompiler.exe}"
dir="${2:-/ADWIN/TICOBASIC}"
mkdir -p "$dir"
cp "$exe" "$dir/TiCoBasicCompiler.exe"
key="/etc/mono/registry/LocalMachine/software/pelrolin meßtechnik gmbh/adwin"
mkdir -p "$key"
[ -f "$key/values.xml" ] || printf '<values>\n</values>\n' > "$key/values.xml"
# drop an earlier TiCoBasic value, then add it before </values>
awk -v v="$dir/TiCoBasic.exe" '
  /<value name="TiCoBasic"/ { skip = 1 }
  skip { if (/<\/value>|\/>/) skip = 0; next }
  /<\/values>/ { print "<value name=\"TiCoBasic\"\ntype=\"string\">" v "</value>" }
  { print }' "$key/values.xml" > "$key/values.xml.new"
mv "$key/values.xml.new" "$key/values.xml"
