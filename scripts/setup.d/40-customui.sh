# 010 NetCustomUI: the Windows time-zone keys the time zone picker and Net_CustomUI.TimeZoneInfo
# read (Display, Tzi, Dynamic DST) for a few zones, the Setup Help folder, and the point type images.
TZ_KEY='HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Time Zones'
# Tzi: Bias, StandardBias, DaylightBias (Int32, minutes west of UTC), then StandardDate and
# DaylightDate (SYSTEMTIME: year, month, day of week, n-th week (5 = last), hour, min, s, ms).
tzi() {
    python3 -c 'import struct, sys; v = [int(x) for x in sys.argv[1:]]; print(struct.pack("<3i16h", *v).hex())' "$@"
}
zone() {  # zone <key> <display> <tzi fields...>
    local key=$1 display=$2; shift 2
    python3 "$ROOT/scripts/reg.py" "$TZ_KEY\\$key" Display string "$display" Tzi bytearray "$(tzi "$@")"
}
zone 'UTC' '(UTC) Coordinated Universal Time' 0 0 0  0 0 0 0 0 0 0 0  0 0 0 0 0 0 0 0
zone 'India Standard Time' '(UTC+05:30) Chennai, Kolkata, Mumbai, New Delhi' -330 0 0  0 0 0 0 0 0 0 0  0 0 0 0 0 0 0 0
zone 'W. Europe Standard Time' '(UTC+01:00) Amsterdam, Berlin, Bern, Rome, Stockholm, Vienna' -60 0 -60  0 10 0 5 3 0 0 0  0 3 0 5 2 0 0 0
zone 'AUS Eastern Standard Time' '(UTC+10:00) Canberra, Melbourne, Sydney' -600 0 -60  0 4 0 1 3 0 0 0  0 10 0 1 2 0 0 0
zone 'Central America Standard Time' '(UTC-06:00) Central America' 360 0 0  0 0 0 0 0 0 0 0  0 0 0 0 0 0 0 0
zone 'Central Standard Time' '(UTC-06:00) Central Time (US & Canada)' 360 0 -60  0 11 0 1 2 0 0 0  0 3 0 2 2 0 0 0
zone 'Eastern Standard Time' '(UTC-05:00) Eastern Time (US & Canada)' 300 0 -60  0 11 0 1 2 0 0 0  0 3 0 2 2 0 0 0
# Eastern's rules before 2007 (first Sunday of April to last Sunday of October) as a Dynamic DST year.
python3 "$ROOT/scripts/reg.py" "$TZ_KEY\\Eastern Standard Time\\Dynamic DST" FirstEntry int 2006 LastEntry int 2007 \
    2006 bytearray "$(tzi 300 0 -60  0 10 0 5 2 0 0 0  0 4 0 1 2 0 0 0)" \
    2007 bytearray "$(tzi 300 0 -60  0 11 0 1 2 0 0 0  0 3 0 2 2 0 0 0)"
python3 "$ROOT/scripts/reg.py" 'HKLM\SOFTWARE\Ixdalin\RPS\Setup' Help string "$INSTALL/Help"
# frmPointType_Response loads <Resources>\BRATEZA\Resources\\<name>.png (blank placeholders). Mono
# checks the file with the path's backslashes read as folders, then hands the same path to
# libgdiplus, which takes them as part of the file name: both forms are laid out.
IMAGES=$INSTALL/Resources/BRATEZA/Resources
mkdir -p "$IMAGES"
for image in "$ROOT"/010_NetCustomUI/src/Resources/*.png; do
    ln -sfn "$image" "$IMAGES/${image##*/}"
    ln -sfn "$image" "$INSTALL\\Resources\\BRATEZA\\Resources\\\\${image##*/}"
done
