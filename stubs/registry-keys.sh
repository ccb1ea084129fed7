#!/usr/bin/env bash
# Stand-in for the Windows registry's standard keys: Mono's registry lacks the keys that every
# Windows machine has, so this creates them in it, each only where missing.
# HKEY_CURRENT_USER is $HOME/.mono/registry/CurrentUser, HKEY_LOCAL_MACHINE is
# $MONO_REGISTRY_PATH/LocalMachine (Mono's default /etc/mono/registry when unset).
set -eu
cu="$HOME/.mono/registry/CurrentUser"
lm="${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine"
key() { # a key's folder, then the name and text of one value it starts with, if any
  [ -d "$1" ] && return 0
  mkdir -p "$1"
  if [ $# -eq 3 ]; then
    printf '<values><value name="%s" type="string">%s</value></values>\n' "$2" "$3" > "$1/values.xml"
  fi
}
run=software/microsoft/windows/currentversion/run
key "$cu/$run" "Updater" 'C:\Program Files\Updater\updater.exe /background'
key "$lm/$run" "SysTray" 'rundll32.exe C:\Windows\System32\systray.dll,Start'
key "$cu/control panel/desktop"
