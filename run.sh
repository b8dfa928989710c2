#!/bin/bash
# Builds and starts the programs on Mono: ./run.sh cardselect | qualalin | test
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
card="$root/002_Qualalinv001/ﾒﾓﾘ ｶｰﾄﾞ"
files="$root/001_CardSelect/Program Files"

# The programs' absolute paths (\ﾒﾓﾘ ｶｰﾄﾞ\..., \Program Files\...) reach the shipped data.
rm -f "/ﾒﾓﾘ ｶｰﾄﾞ" "/Program Files"
ln -s "$card" "/ﾒﾓﾘ ｶｰﾄﾞ"
ln -s "$files" "/Program Files"
mkdir -p "$files/data"

mkdir -p "$root/stubs/bin"
gcc -shared -fPIC -o "$root/stubs/bin/libcoredll.so" "$root/stubs/coredll.c"
export MONO_IOMAP=all
export FONTCONFIG_FILE="$root/stubs/fonts.conf"
export LD_LIBRARY_PATH="$root/stubs/bin${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"

# New Bitmap(path) opens the literal name relative to the working directory: one link per
# picture, named with backslashes, e.g. "\ﾒﾓﾘ ｶｰﾄﾞ\image70\c01.gif".
link_pictures() {
    local dir=$1 f rel
    while IFS= read -r -d '' f; do
        rel=${f#/}
        ln -sfn "$f" "$dir/\\${rel//\//\\}"
    done < <(find "/ﾒﾓﾘ ｶｰﾄﾞ/" "/Program Files/" -name '*.gif' -print0)
}

dotnet build "$root/Qualalin.slnx" -nologo -v q
case "${1:-}" in
    cardselect) out="$root/001_CardSelect/src/bin/Debug/net48"; exe=CardSelect.exe ;;
    qualalin) out="$root/002_Qualalinv001/src/bin/Debug/net48"; exe=Qualalinv001.exe ;;
    test)
        for out in "$root"/tests/*/bin/Debug/net48; do link_pictures "$out"; done
        exec xvfb-run -a dotnet test "$root/Qualalin.slnx" --no-build ;;
    *) echo "usage: $0 cardselect | qualalin | test" >&2; exit 2 ;;
esac
link_pictures "$out"
cd "$out"
exec mono "$exe"
