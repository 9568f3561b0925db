# Ambiente do Enviador XML no Mono: tela do Xvfb quando não há DISPLAY e registro do Windows
# semeado a partir de stubs/registro (chave do .NET 4 em LocalMachine e chave Run em CurrentUser).
raiz=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
export MONO_IOMAP=all
export MONO_REGISTRY_PATH="$raiz/stubs/registro"
mkdir -p "$HOME/.mono/registry" && cp -rn "$raiz/stubs/registro/CurrentUser" "$HOME/.mono/registry/"
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:99
  xdpyinfo >/dev/null 2>&1 || { Xvfb :99 -screen 0 1280x800x24 >/dev/null 2>&1 & sleep 2; }
fi
