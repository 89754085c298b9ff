#!/usr/bin/env bash
# Start command: builds the program and its stand-ins, lays out the simulated Windows machine of
# shared/HOST.md (WINHOST, the C: drive folder, the install folder, WINDIR), and runs the program
# with mono from its install folder, starting an Xvfb when there is no DISPLAY.
set -euo pipefail
repo=$(cd "$(dirname "$0")/.." && pwd)
for project in src/PCSitterLite.vbproj stubs/net/net.vbproj stubs/cmd/cmd.vbproj stubs/NtRights/NtRights.vbproj; do
  dotnet build "$repo/$project" -nologo -v quiet
done

export WINHOST=${WINHOST:-$HOME/winhost}
install="$WINHOST/C:/Program Files/PC Sitter"
export WINDIR="$WINHOST/C:/WINDOWS"
mkdir -p "$install" "$WINDIR/Tasks" "$WINDIR/system32/config" "$WINHOST/EventLog"
cp -r "$repo/src/bin/Debug/net48/." "$install/"
cp "$repo/stubs/out/NtRights.exe" "$install/"

export MONO_EVENTLOG_TYPE="local:$WINHOST/EventLog"
export MONO_REGISTRY_PATH="$WINHOST/registry"
export MONO_IOMAP=all
# The two registry keys that every Windows XP has and the program reads and rewrites (HOST.md), laid
# out when they are not there yet.
csharp -e 'var r = Microsoft.Win32.Registry.LocalMachine;
var lsa = r.CreateSubKey("SYSTEM\\CurrentControlSet\\Control\\Lsa");
if (lsa.GetValue("limitblankpassworduse") == null) lsa.SetValue("limitblankpassworduse", 1, Microsoft.Win32.RegistryValueKind.DWord);
var winlogon = r.CreateSubKey("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion\\Winlogon");
if (winlogon.GetValue("allocatedasd") == null) winlogon.SetValue("allocatedasd", "0");
lsa.Close(); winlogon.Close();'
export PATH="$repo/stubs/bin:$PATH"
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :77 -screen 0 1024x768x24 >/dev/null 2>&1 &
  xvfb=$!
  trap "kill $xvfb" EXIT
  export DISPLAY=:77
  sleep 1
fi
cd "$install"
mono PCSitterLite.exe
