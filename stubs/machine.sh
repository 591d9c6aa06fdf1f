#!/usr/bin/env bash
# Stand-in for the Windows machine that Cabinets runs on: it makes the registry keys that setup and
# Windows leave (empty: no password, no trial values), the folder the program runs in with a
# folder C: standing for drive C, and starts FolderTree.exe there under Mono.
# The folder is $CABINETS_ROOT, or ~/Cabinets where that is unset.
set -e
here=$(cd "$(dirname "$0")" && pwd)
exe=$here/../FolderTree/bin/Debug/net48/FolderTree.exe
root=${CABINETS_ROOT:-$HOME/Cabinets}
user=$(id -un)

hkcu=$HOME/.mono/registry/CurrentUser/software
for key in garlarix/cabinets/settings \
           microsoft/windows/currentversion/explorer/advanced \
           microsoft/windows/currentversion/settings \
           microsoft/windows/currentversion/run; do
    mkdir -p "$hkcu/$key"
done
mkdir -p /etc/mono/registry/ClassesRoot/directory 2>/dev/null || echo "HKEY_CLASSES_ROOT (/etc/mono/registry) is not writable: The Closet can not add its menu."

mkdir -p "$root/C:/WINDOWS" \
         "$root/C:/Documents and Settings/$user/My Documents" \
         "$root/C:/Documents and Settings/$user/Local Settings/Temp"

if [ -z "$DISPLAY" ]; then
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    export DISPLAY=:99
    sleep 1
fi
cd "$root"
LD_PRELOAD="$(dirname "$exe")/libwinpaths.so" MONO_IOMAP=all SystemRoot='C:\WINDOWS' PATH="$here:$PATH" exec mono "$exe"
