# Sourced by test.sh and start.sh: what SydeLix needs around it on Linux.
# Mono's SerialPort sets DTR/RTS through MonoPosixHelper's set_signal, which a pseudo-terminal
# refuses; this copy of Mono's config answers set_signal from libc's abs instead.
export MONO_CONFIG="${TMPDIR:-/tmp}/sydelix-mono.config"
sed '/<dllmap dll="MonoPosixHelper"/i <dllmap dll="MonoPosixHelper"><dllentry dll="libc.so.6" name="set_signal" target="abs"/></dllmap>' \
    /etc/mono/config > "$MONO_CONFIG"
export MONO_IOMAP=all
if [ -z "$DISPLAY" ]; then
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    export DISPLAY=:99
    sleep 1
fi
# The report printer: CUPS with the cups-pdf printer, whose PDFs land in $HOME/PDF.
if ! lpstat -p PDF >/dev/null 2>&1; then
    pgrep -x cupsd >/dev/null || cupsd
    sleep 1
    lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E
    lpadmin -d PDF
fi
