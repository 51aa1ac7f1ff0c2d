# The machine's printer for the report part's printing (System.Drawing.Printing reaches printers
# through CUPS): a private CUPS scheduler on a socket of the run (CUPS_SERVER) with one default
# queue, "Reports", whose backend (stubs/Printer/rpsfile) writes each job to $RUN/printed/<job>.ps.
command -v cupsd >/dev/null || { apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q --no-install-recommends cups-daemon; }
CUPS=$RUN/cups
rm -rf "$CUPS" "$RUN/printed"
mkdir -p "$CUPS/conf" "$CUPS/spool" "$CUPS/cache" "$CUPS/state" "$CUPS/log" "$CUPS/bin/backend" "$RUN/printed"
ln -s /usr/lib/cups/daemon "$CUPS/bin/daemon"
install -m 700 "$ROOT/stubs/Printer/rpsfile" "$CUPS/bin/backend/rpsfile"
printf 'Listen %s\n<Location />\nOrder allow,deny\nAllow all\n</Location>\n' "$CUPS/cups.sock" >"$CUPS/conf/cupsd.conf"
printf 'ServerRoot %s/conf\nServerBin %s/bin\nRequestRoot %s/spool\nCacheDir %s/cache\nStateDir %s/state\nErrorLog %s/log/error_log\nAccessLog %s/log/access_log\nPageLog %s/log/page_log\n' \
    "$CUPS" "$CUPS" "$CUPS" "$CUPS" "$CUPS" "$CUPS" "$CUPS" "$CUPS" >"$CUPS/conf/cups-files.conf"
printf '<DefaultPrinter Reports>\nState Idle\nAccepting Yes\nDeviceURI rpsfile:%s\n</DefaultPrinter>\n' "$RUN/printed" >"$CUPS/conf/printers.conf"
cupsd -f -c "$CUPS/conf/cupsd.conf" -s "$CUPS/conf/cups-files.conf" &
export CUPS_SERVER=$CUPS/cups.sock
while [ ! -S "$CUPS_SERVER" ]; do sleep 0.1; done
