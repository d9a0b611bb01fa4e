#!/bin/bash
# Builds and starts BMEcatConverterWinGUI under Mono, with the stand-ins: stubs/www served on
# 127.0.0.1 for the maker's website, and stubs/ on PATH for explorer.exe.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8765}
dotnet build BMEcatConverterWinGUI/BMEcatConverterWinGUI.vbproj -nologo -v q
out=BMEcatConverterWinGUI/bin/Debug/net48
sed -i "s|key=\"BaseURL\" value=\"[^\"]*\"|key=\"BaseURL\" value=\"http://127.0.0.1:$PORT/bmecat/\"|" $out/BMEcatConverterWinGUI.exe.config
python3 -m http.server --bind 127.0.0.1 "$PORT" --directory stubs/www >/dev/null 2>&1 &
trap "kill $!" EXIT
export USERPROFILE=${USERPROFILE:-$HOME} MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
mkdir -p "$USERPROFILE/Documents"
if [ -n "${DISPLAY:-}" ]; then mono $out/BMEcatConverterWinGUI.exe; else xvfb-run -a mono $out/BMEcatConverterWinGUI.exe; fi
