#!/bin/sh
# Stand-in for the Windows registry that mysqlbackup reads: Mono keeps HKEY_LOCAL_MACHINE in
# files under $MONO_REGISTRY_PATH, and a new one has no keys. This creates the start-up key
# HKLM\Software\Microsoft\Windows\CurrentVersion\Run as Windows has it, and registers the WinRAR
# stand-in (built by dotnet build stubs/WinRAR) under App Paths\WinRAR.exe as WinRAR's installer does.
set -e
keys="${MONO_REGISTRY_PATH:?set MONO_REGISTRY_PATH}/LocalMachine/software/microsoft/windows/currentversion"
mkdir -p "$keys/run" "$keys/app paths/winrar.exe"
cat > "$keys/app paths/winrar.exe/values.xml" <<XML
<values>
<value name="" type="string">$(cd "$(dirname "$0")" && pwd)/WinRAR/bin/Debug/net48/WinRAR.exe</value>
</values>
XML
