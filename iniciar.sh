#!/usr/bin/env bash
# Starts ImpressaoAPP or TalriTia under the display in $DISPLAY, in the data folder dados/ (where
# c: links to C:), with the stand-ins of stubs/: the CUPS PDF printer and the order server on
# 127.0.0.1:$PORTA (default 8085), which serves the orders dropped in dados/servidor and takes the
# platform token $TOKEN (default segredo). "iniciar.sh testes" builds and runs the tests instead,
# under a display of their own. See README.md.
set -e
raiz=$(cd "$(dirname "$0")" && pwd)
programa=${1:?uso: iniciar.sh ImpressaoAPP|TalriTia|testes}
porta=${PORTA:-8085}

pgrep -x cupsd >/dev/null || cupsd
until lpstat -r >/dev/null 2>&1; do sleep 0.5; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF

export LANG=pt_BR.UTF-8
if [ "$programa" = testes ]; then
  # -noreset: the display stays up between the windows the tests open and close.
  exec xvfb-run -a -s "-screen 0 1280x900x24 -noreset" dotnet test "$raiz/AppOnline.slnx"
fi
dotnet build "$raiz/AppOnline.slnx" -v q --nologo >/dev/null
mkdir -p "$raiz/dados/servidor"
cd "$raiz/dados"
[ -L c: ] || ln -s C: c:
if ! (exec 3<>/dev/tcp/127.0.0.1/$porta) 2>/dev/null; then
  mono "$raiz/stubs/Servidor/bin/Debug/net48/Servidor.exe" "$porta" "$raiz/dados/servidor" "${TOKEN:-segredo}" >>servidor.log 2>&1 &
  trap "kill $!" EXIT
fi
export http_proxy=http://127.0.0.1:$porta
case $programa in
  ImpressaoAPP) mono "$raiz/ImpressaoAPP/src/bin/Debug/net48/ImpressaoAPP.exe" ;;
  TalriTia) mono "$raiz/TalriTia/src/bin/Debug/net48/TalriTia.exe" ;;
esac
