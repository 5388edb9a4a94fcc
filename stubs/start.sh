#!/bin/sh
# Stand-in for a Windows machine whose Internet Explorer setup made the registry key
# HKLM\SOFTWARE\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION.
# Mono keeps the registry in files: this points MONO_REGISTRY_PATH at a store the user can
# write (unless it is set), makes that key there, and starts the built program with mono
# from its own build output folder.
: "${MONO_REGISTRY_PATH:=$HOME/.tweetdeckviewer/registry}"
export MONO_REGISTRY_PATH
mkdir -p "$MONO_REGISTRY_PATH/LocalMachine/software/microsoft/internet explorer/main/featurecontrol/feature_browser_emulation"
cd "$(dirname "$0")/../src/bin/Debug/net48" && exec mono tweetdeckviewer.exe "$@"
