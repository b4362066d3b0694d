#!/usr/bin/env bash
# Starts MireLin under Mono with the stand-ins it needs: the Telit module (stubs/start-module.sh;
# its options, e.g. --fw or --cells, may be given here), the update server (stubs/update-server on
# http://localhost:8990) and the printer (CUPS with cups-pdf's printer "PDF"). Without a display
# it starts Xvfb on the first free display from :57 (it says which), which stays up when the
# program restarts itself.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
# xdg-open (xdg-utils) opens the help page and the web site for the program.
dpkg -s cups printer-driver-cups-pdf xdg-utils >/dev/null 2>&1 || apt-get install -y cups printer-driver-cups-pdf xdg-utils
pgrep -x cupsd >/dev/null || cupsd
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E
lpadmin -d PDF
bash stubs/start-module.sh "$@" || exit 1
# The update package: the setup stand-in packed into stubs/update-server/MireLinSetup.zip, and the
# msiexec stand-in it starts (stubs/Msiexec/build, put on the PATH below).
dotnet build stubs/Setup/Setup.vbproj -nologo -v q || exit 1
curl -s -o /dev/null http://localhost:8990/update.xml ||
    (python3 -m http.server 8990 --bind 127.0.0.1 --directory stubs/update-server >/dev/null 2>&1 &)
dotnet build src/MireLin.vbproj -nologo -v q || exit 1
if [ -z "${DISPLAY:-}" ]; then
    n=57; while [ -e /tmp/.X11-unix/X$n ]; do n=$((n + 1)); done
    (Xvfb :$n -screen 0 1280x1024x24 >/dev/null 2>&1 &)
    export DISPLAY=:$n; sleep 1; echo "Display :$n"
fi
export LD_PRELOAD=$PWD/stubs/ptyshim.so PATH=$PWD/stubs/Msiexec/build:$PATH
cd src/bin/Debug/net48 && exec mono MireLin.exe
