#!/usr/bin/env bash
# Compila e inicia o Enviador XML no Mono, com o substituto do web service de stubs/ em execução.
set -e
source "$(dirname "$0")/stubs/ambiente.sh"
dotnet build "$raiz/stubs/RecebimentoDFe/RecebimentoDFe.vbproj" -v q -nologo
mono "$raiz/stubs/RecebimentoDFe/bin/Debug/net48/RecebimentoDFe.exe" &
servico=$!
trap 'kill $servico 2>/dev/null' EXIT
cd "$raiz/src/bin/Debug/net48"
mono EnviadorXML.exe
