# 009 DalleLix: the stand-in panel on 127.0.0.1 (UDP, TCP, TLS and web-socket ports, exported for
# the tests and the start), and the registry entries of a US1B panel on a serial port of this machine.
export DALLELIX_PANEL_UDP=$(free_port) DALLELIX_PANEL_TCP=$(free_port) DALLELIX_PANEL_TLS=$(free_port) DALLELIX_PANEL_WS=$(free_port)
dotnet "$ROOT/stubs/Panel/bin/Debug/net10.0/Panel.dll" $DALLELIX_PANEL_UDP $DALLELIX_PANEL_TCP $DALLELIX_PANEL_TLS $DALLELIX_PANEL_WS >"$RUN/panel.log" 2>&1 &
for i in $(seq 100); do grep -q ready "$RUN/panel.log" && break; sleep 0.1; done
# Mono lists /dev/ttyS*, /dev/ttyUSB* and /dev/ttyACM* as the serial ports (else every /dev/tty<n>).
DALLELIX_USB_PORT=$(ls /dev/ttyS* /dev/ttyUSB* /dev/ttyACM* 2>/dev/null | head -1)
[ -n "$DALLELIX_USB_PORT" ] || DALLELIX_USB_PORT=$(ls /dev/tty[0-9]* 2>/dev/null | head -1)
export DALLELIX_USB_PORT
USB_KEY='HKLM\SYSTEM\CurrentControlSet\Enum\USB\VID_1774&PID_1001\None\0000'
python3 "$ROOT/scripts/reg.py" "$USB_KEY" FriendlyName string 'USB, RPS to Ixdalin ST-IN CP'
python3 "$ROOT/scripts/reg.py" "$USB_KEY\\Device Parameters" PortName string "$DALLELIX_USB_PORT"
