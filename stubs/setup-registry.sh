#!/bin/sh
# Stand-in for the Windows registry that mysqlbackup reads: Mono keeps HKEY_LOCAL_MACHINE in
# files under $MONO_REGISTRY_PATH, and a new one has no keys. This creates the start-up key
# HKLM\Software\Microsoft\Windows\CurrentVersion\Run as Windows has it.
set -e
keys="${MONO_REGISTRY_PATH:?set MONO_REGISTRY_PATH}/LocalMachine/software/microsoft/windows/currentversion"
mkdir -p "$keys/run"
