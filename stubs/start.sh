#!/bin/sh
# Stand-in for a Windows machine whose registry the program may write. Mono keeps the registry
# in files: this points MONO_REGISTRY_PATH at a store the user can write (unless it is set),
# and starts the built program with mono from its own build output folder.
: "${MONO_REGISTRY_PATH:=$HOME/.tweetdeckviewer/registry}"
export MONO_REGISTRY_PATH
cd "$(dirname "$0")/../src/bin/Debug/net48" && exec mono tweetdeckviewer.exe "$@"
