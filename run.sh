#!/usr/bin/env bash
# Starts the node stand-in (stubs/FLNNode) on 127.0.0.1-127.0.0.3, then the program under Mono;
# the nodes stop when the program ends. Their log goes to nodes.log.
cd "$(dirname "$0")"
dotnet build stubs/FLNNode -v q -nologo -clp:ErrorsOnly && dotnet build src -v q -nologo -clp:ErrorsOnly || exit 1
mono stubs/FLNNode/bin/Debug/net48/FLNNode.exe 127.0.0.1 127.0.0.2 127.0.0.3 > nodes.log 2>&1 &
nodes=$!
trap 'kill $nodes' EXIT
# Shift-JIS locale, so that Encoding.Default is the code page the program writes its files in
[ -d obj/locale/ja_JP.SJIS ] || mkdir -p obj/locale && localedef -i ja_JP -f SHIFT_JIS --no-warnings=ascii obj/locale/ja_JP.SJIS
FONTCONFIG_FILE="$PWD/stubs/fonts.conf" LOCPATH="$PWD/obj/locale" LANG=ja_JP.SJIS mono src/bin/Debug/net48/FLNSetupTool.exe
