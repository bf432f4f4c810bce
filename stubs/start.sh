#!/usr/bin/env bash
# The start: stands in for the product's installer and for starting Visio. It writes the install folder (the add-in's
# build output, which holds the template, stencils and data) into HKLM\SOFTWARE\Solrivel\ViscoForBaseball Path, in the
# files where Mono keeps the registry, then starts the host (stubs/Host, the stand-in for Visio.exe) with the add-in and
# a new score document from the template, or with the document named as the first argument.
set -eu
top=$(cd "$(dirname "$0")/.." && pwd)
install="$top/002_SolrivelViscoBaseballAddin/src/bin/Debug/net48"
[ -w /etc/mono/registry ] || export MONO_REGISTRY_PATH="$HOME/.mono/registry"
key="${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/software/solrivel/viscoforbaseball"
mkdir -p "$key"
printf '<values>\n<value name="Path"\ntype="string">%s/</value>\n</values>\n' "$install" > "$key/values.xml"
export MONO_IOMAP=all
exec mono "$top/stubs/Host/bin/Debug/net48/VISIO.exe" "$install/SolrivelViscoBaseballAddin.dll" "${1:-$install/Visco for Baseball.vstx}"
