#!/usr/bin/env bash
# Starts FastISO under Mono: ./fastiso.sh [program.cn]
# Builds when needed, writes the installation registry key into Mono's registry, then runs the program.
set -e
here=$(cd "$(dirname "$0")" && pwd)
out="$here/src/bin/Release"
if [ ! -f "$out/FastISO.exe" ] || [ -n "$(find "$here/src" -newer "$out/FastISO.exe" -type f -not -path '*/bin/*' -not -path '*/obj/*' | head -1)" ]; then
  dotnet build "$here/src/FastISO.vbproj" -c Release -nologo -v q >&2
fi
export MONO_REGISTRY_PATH="${MONO_REGISTRY_PATH:-$HOME/.mono/registry}"
docs="$HOME/Documents"
mkdir -p "$docs/FastISO" "$MONO_REGISTRY_PATH/LocalMachine/software/sollenex/fastiso"
cat > "$MONO_REGISTRY_PATH/LocalMachine/software/sollenex/fastiso/values.xml" <<XML
<values>
<value name="RepertoireInstallation" type="string">$out/</value>
<value name="RepertoireDocuments" type="string">$docs</value>
</values>
XML
export LANG=fr_FR.UTF-8 MONO_IOMAP=all
exec mono "$out/FastISO.exe" "$@"
