#!/bin/sh
# Stand-in for the setup that installs the product, which is not part of this code.
# Usage: stubs/setup.sh FOLDER (after the build). It copies HOAIx64.dll and the add-in file into
# FOLDER, records FOLDER where MyXLApp.sSourcePath reads it (ending in a backslash, as the linker
# expects; MONO_IOMAP=all resolves it), and starts the 30-day trial where
# protection.PassRegistration reads it: only where no trial is recorded yet, it never resets one.
# Under Mono the registry is kept in files under ~/.mono/registry.
set -e
[ -n "$1" ] || { echo "usage: stubs/setup.sh FOLDER" >&2; exit 2; }
root=$(cd "$(dirname "$0")/.." && pwd)
mkdir -p "$1"
dir=$(cd "$1" && pwd)/
cp "$root/002_HOAIx64/src/bin/Debug/net48/HOAIx64.dll" "$root/stubs/honorarXLA.xla" "$dir"
reg=$HOME/.mono/registry/CurrentUser
mkdir -p "$reg/software/melraro/hoai-honorarxla"
printf '<values>\n<value name="AddInUserPath"\ntype="string">%s</value>\n</values>\n' "${dir%/}\\" \
    > "$reg/software/melraro/hoai-honorarxla/values.xml"
trial="$reg/identities/{c8c794c9-093a-40e5-863c-1c56c5c00e83}"
if ! grep -q app_frdat "$trial/values.xml" 2>/dev/null; then
    mkdir -p "$trial"
    today=$(date +%Y-%m-%d)
    printf '<values>\n<value name="app_frdat"\ntype="string">%s</value>\n<value name="app_lrdat"\ntype="string">%s</value>\n</values>\n' \
        "$today" "$today" > "$trial/values.xml"
fi
echo "installed into $dir"
