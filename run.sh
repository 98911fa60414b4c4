#!/usr/bin/env bash
# Starts the node stand-in (stubs/FLNNode) on 127.0.0.1-127.0.0.3, then the program under Mono;
# the nodes stop when the program ends. Their log goes to nodes.log.
# "bash run.sh test" runs the tests instead, in the same locale.
cd "$(dirname "$0")"
# Shift-JIS locale, so that Encoding.Default is the code page the program writes its files in
[ -d obj/locale/ja_JP.SJIS ] || { mkdir -p obj/locale && localedef -i ja_JP -f SHIFT_JIS --no-warnings=ascii obj/locale/ja_JP.SJIS; }
export LOCPATH="$PWD/obj/locale" LANG=ja_JP.SJIS
[ "$1" = test ] && exec xvfb-run -a dotnet test tests
dotnet build stubs/FLNNode -v q -nologo -clp:ErrorsOnly && dotnet build src -v q -nologo -clp:ErrorsOnly || exit 1
mono stubs/FLNNode/bin/Debug/net48/FLNNode.exe 127.0.0.1 127.0.0.2 127.0.0.3 > nodes.log 2>&1 &
nodes=$!
trap 'kill $nodes' EXIT
FONTCONFIG_FILE="$PWD/stubs/fonts.conf" mono src/bin/Debug/net48/FLNSetupTool.exe
