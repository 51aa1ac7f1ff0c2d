# 007 RPSCellular: the cellular operator's SOAP service stand-in (stubs/PorthosService) on a free
# port, the kernel32 INI stand-in (stubs/kernel32, built here with gcc into .run/lib, which Mono
# loads for KERNEL32.DLL through RPSCellular.dll.config), rasdial.exe (stubs/rasdial) with a phone
# book of one VPN, and what the code reads: an operator's service URL, user, password and partner
# id in the RPS database, the global IP and port in an INI file (CCrypt-encrypted), the VPN
# settings file. Exported for ramvmain's cellular command and the tests.
if ! command -v gcc >/dev/null; then
    SUDO=; [ "$(id -u)" = 0 ] || SUDO=sudo
    $SUDO apt-get update -q
    DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y -q --no-install-recommends gcc libc6-dev
fi
mkdir -p "$RUN/lib"
gcc -shared -fPIC -O2 -o "$RUN/lib/libkernel32ini.so" "$ROOT/stubs/kernel32/kernel32ini.c"
export LD_LIBRARY_PATH=$RUN/lib${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH} PATH=$ROOT/stubs/rasdial:$PATH
export RASDIAL_PHONEBOOK=$RUN/rasphone.pbk
printf 'RPS VPN\trpsvpn\tvpn-secret\n' >"$RASDIAL_PHONEBOOK"
rm -f "$RASDIAL_PHONEBOOK.connected"

RPS_CELLULAR_PORT=$(free_port)
export RPS_CELLULAR_URL=http://127.0.0.1:$RPS_CELLULAR_PORT/PorthosAPI/PorthosWSF2.asmx RPS_CELLULAR_USER=rpsuser \
    RPS_CELLULAR_PASSWORD=cell-secret RPS_CELLULAR_PARTNER=4711 RPS_CELLULAR_SMS=$RUN/porthos-sms.log \
    RPS_CELLULAR_OPERATOR=6f1c2a4e-0b7d-4c1e-9a51-3d2f8e7b6a01 RPS_CELLULAR_PANEL=0d5e9c3b-2a41-4f6e-8b7c-1e2d3c4b5a60 \
    RPS_CELLULAR_INI=$RUN/cellular.ini RPS_CELLULAR_VPN=$RUN/vpn.xml
: >"$RPS_CELLULAR_SMS"
mono "$ROOT/stubs/PorthosService/bin/Debug/net48/PorthosService.exe" "$RPS_CELLULAR_PORT" "$RPS_CELLULAR_USER" \
    "$RPS_CELLULAR_PASSWORD" "$RPS_CELLULAR_PARTNER" "$ROOT/stubs/PorthosService/catalogue.txt" "$RPS_CELLULAR_SMS" &
printf '[Cellular]\r\nGlobal_IP=%s\r\nGlobal_Port=%s\r\n' "$(crypt 127.0.0.1)" "$(crypt 7700)" >"$RPS_CELLULAR_INI"
printf '<RPSSettings>\r\n  <VPNSettings>\r\n  </VPNSettings>\r\n</RPSSettings>\r\n' >"$RPS_CELLULAR_VPN"

# The rows through scripts/sql.cs (values as parameters): no proxy, the cellular web service (ID 1)
# and the operator's credentials for it; the operator (level 3) holding a panel with a primary and a
# secondary cellular connection and two history events; the features' minimum levels.
mcs -nologo "$ROOT/scripts/sql.cs" -r:System.Data.dll -out:"$RUN/sql.exe"
sql() {
    mono "$RUN/sql.exe" "Server=127.0.0.1,$SQL_PORT;Database=RPS;User ID=rps;Password=rps" "$@"
}
sql 'INSERT INTO PROXY_SETTINGS (UseProxy, URL, Port) VALUES (@p0, @p1, @p2)' 0 '' 0
sql 'INSERT INTO OPERATOR_WEBSERVICE (ID, URL) VALUES (@p0, @p1)' 1 "$RPS_CELLULAR_URL"
sql 'INSERT INTO WEBSERVICEUSER_MASTER (OperatorGUID, ID, WSUserName, WSPassword, WSDealerdID) VALUES (@p0, @p1, @p2, @p3, @p4)' \
    "$RPS_CELLULAR_OPERATOR" 1 "$RPS_CELLULAR_USER" "$(crypt "$RPS_CELLULAR_PASSWORD")" "$RPS_CELLULAR_PARTNER"
sql 'INSERT INTO Operator (OperatorGUID, UserName, SecurityLevel) VALUES (@p0, @p1, @p2)' "$RPS_CELLULAR_OPERATOR" cellular 3
sql 'INSERT INTO LockPanel (PanelGUID, OperatorGUID) VALUES (@p0, @p1)' "$RPS_CELLULAR_PANEL" "$RPS_CELLULAR_OPERATOR"
for row in 'Diagnostics: Basic|1' 'Diagnostics: Area Arming|2' 'Diagnostics: Area Disarming|2' 'Diagnostics: Door|3' 'Mask User Passcodes|4'; do
    sql 'INSERT INTO SecurityLevelSettings (SettingName, MinLevel) VALUES (@p0, @p1)' "${row%|*}" "${row#*|}"
done
sql 'INSERT INTO Cellular (PanelGUID, MEID, PhoneNumber, IPAddress, Port, UseVPN) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)' \
    "$RPS_CELLULAR_PANEL" 89013106901234567890 5550100001 10.20.0.1 7700 0
sql 'INSERT INTO Cellular (PanelGUID, MEID, PhoneNumber, IPAddress, Port, UseVPN) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)' \
    "$RPS_CELLULAR_PANEL" A10000000012AB 5550100002 10.30.0.1 7701 1
sql 'INSERT INTO tblHistoryGroupEvents (EventID, EventName) VALUES (@p0, @p1), (@p2, @p3)' 1 'Alarm' 2 'Closing'
sql 'INSERT INTO History (PanelGUID, PanelName, EventID, EventDate, EventTime, CreateDate, AccountNum, AreaNum, Details) VALUES (@p0, @p1, @p2, @p3, @p3, @p3, @p4, @p5, @p6), (@p0, @p1, @p7, @p8, @p8, @p8, @p4, @p5, @p9)' \
    "$RPS_CELLULAR_PANEL" 'Shop' 1 '2024-03-01 08:15:00' 1234 1 'Point 3' 2 '2024-03-01 18:40:00' 'User 2'
until (exec 3<>"/dev/tcp/127.0.0.1/$RPS_CELLULAR_PORT") 2>/dev/null; do sleep 0.1; done
