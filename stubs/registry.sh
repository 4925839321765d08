#!/bin/sh
# Stand-in for the registry keys that Windows always has: Mono answers Nothing for
# HKCU "Control Panel\Desktop" and "Software\Microsoft\Windows\CurrentVersion\Run" until they exist.
mkdir -p "$HOME/.mono/registry/CurrentUser/control panel/desktop" \
         "$HOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run"
