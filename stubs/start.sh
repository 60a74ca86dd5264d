#!/usr/bin/env bash
# Stand-in start for Windows on this machine (Linux, Mono): the folder given as the argument stands
# in for System32 and its parent for the Windows folder; Mono's own registry (file-backed, HKLM under
# /etc/mono/registry) stands in for the Windows registry.
# Usage: bash stubs/start.sh FOLDER/System32   (on an X display: DISPLAY must be set)
set -e
sysdir=$(readlink -f "${1:?give the stand-in System32 folder}")
cd "$(dirname "$0")/../src"
dotnet build -nologo -v q
sed -i "s#<value\( />\|>.*</value>\)#<value>$sysdir</value>#" bin/Debug/net48/SealSpyCleaner.exe.config
MONO_IOMAP=all exec mono bin/Debug/net48/SealSpyCleaner.exe
