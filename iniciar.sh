#!/usr/bin/env bash
# Compila e inicia o Enviador XML no Mono, com o substituto do web service de stubs/ em execução.
set -e
[ -n "${DISPLAY:-}" ] || bandeja=trayer
source "$(dirname "$0")/stubs/ambiente.sh"
dotnet build "$raiz/stubs/RecebimentoDFe/RecebimentoDFe.vbproj" -v q -nologo
mono "$raiz/stubs/RecebimentoDFe/bin/Debug/net48/RecebimentoDFe.exe" &
servico=$!
# Na tela do Xvfb de stubs/ambiente.sh, o trayer faz as vezes da bandeja do sistema
if [ -n "${bandeja:-}" ]; then
  trayer --edge top --align left --widthtype pixel --width 100 --height 32 &
  servico="$servico $!"
fi
trap 'kill $servico 2>/dev/null' EXIT
cd "$raiz/src/bin/Debug/net48"
mono EnviadorXML.exe
