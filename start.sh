#!/usr/bin/env bash
# Starts the program with the local map services (stubs/MapServer: tiles, elevation, route) beside
# it; the services stop when the program ends. Run after the build, under xvfb-run without a desktop.
set -u
cd "$(dirname "$0")"
mkdir -p "$HOME/Desktop"  # Mono's file dialogs (Aç, Kaydet, DXF, ENH) save nothing while it is missing
mono stubs/MapServer/bin/Debug/net48/MapServer.exe >/dev/null &
sunucu=$!
trap 'kill $sunucu 2>/dev/null' EXIT
# The program reads numbers the Turkish way (comma decimals), as on the systems it was written for.
LANG=tr_TR.UTF-8 MONO_IOMAP=all mono TalnoDex/src/bin/Debug/net48/TalnoDex.exe "$@"
