# Sourced by ./start and ./test: what both need to run a program here.
root=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)

# The LD_PRELOAD helpers for mono: one lets Mono's SerialPort open the meter stand-in's
# pseudo-terminal, the other puts printed text where libgdiplus should have (scripts/printtext.c).
build_helpers() {
    gcc -shared -fPIC -O2 -o "$root/stubs/meter/libptyioctl.so" "$root/stubs/meter/ptyioctl.c" -ldl
    gcc -shared -fPIC -O2 -o "$root/scripts/libprinttext.so" "$root/scripts/printtext.c" -ldl
}

# CUPS with the cups-pdf queue "PDF" as the default printer; cupsd is started when it is not
# running (as root), and the queue is added once.
ensure_printer() {
    if ! lpstat -r 2>/dev/null | grep -q "is running"; then
        cupsd
        for _ in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.1; done
    fi
    if ! lpstat -p PDF >/dev/null 2>&1; then
        lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
    fi
    lpstat -d 2>/dev/null | grep -q ": PDF$" || lpadmin -d PDF
}

# A display: Xvfb on :99 when none is set.
ensure_display() {
    if [ -z "${DISPLAY:-}" ]; then
        export DISPLAY=:99
        if ! xdpyinfo >/dev/null 2>&1; then
            Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
            for _ in $(seq 50); do xdpyinfo >/dev/null 2>&1 && break; sleep 0.1; done
        fi
    fi
}

helpers="$root/stubs/meter/libptyioctl.so $root/scripts/libprinttext.so"
# Mono draws "Microsoft Sans Serif" with the metric-compatible Liberation Sans, so the forms and
# the report keep the layout they were drawn with.
export FONTCONFIG_FILE="$root/scripts/fonts.conf"
