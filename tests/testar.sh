#!/usr/bin/env bash
# Compila o Enviador XML, o substituto do web service e os testes, e executa os testes no Mono.
set -e
source "$(dirname "$0")/../stubs/ambiente.sh"
dotnet test "$raiz/tests/EnviadorXML.Tests.vbproj"
