# 003 BRATEZAGlobalSettings and 012 BRATEZADatFileIntegration: the Setup values of the SQL Server
# login, the regional formats, and the locale that makes Encoding.Default the Windows code page.

# Mono takes Encoding.Default from the locale's character set (UTF-8 here, which does not keep bytes
# 128-255). An ISO-8859-1 locale makes it Windows-1252, the ANSI code page of a Windows machine, so
# the DAT blobs written and read with it keep every byte. Only LC_CTYPE is set (LC_ALL would
# override it); the locale is generated into the run's folder.
missing=()
[ -e /usr/share/i18n/locales/en_US ] || missing+=(locales)
command -v openssl >/dev/null || missing+=(openssl)
if [ ${#missing[@]} -gt 0 ]; then
    SUDO=; [ "$(id -u)" = 0 ] || SUDO=sudo
    $SUDO apt-get update -q
    DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y -q --no-install-recommends "${missing[@]}"
fi
if [ ! -e "$RUN/locale/en_US.ISO-8859-1" ]; then
    mkdir -p "$RUN/locale"
    localedef -i en_US -f ISO-8859-1 "$RUN/locale/en_US.ISO-8859-1"
fi
unset LC_ALL
export LOCPATH=$RUN/locale
{ export LC_CTYPE=en_US.ISO-8859-1; } 2>/dev/null

# PassWord is what BRATEZA.Encryption.CCrypt.EncryptString makes (AES-256-CBC, Base64), made here
# by openssl with CCrypt's own key and IV.
crypt() {
    sed -n 's/.*const string \(KEY\|IV\) = "\([0-9a-f]*\)";/\2/p' "$ROOT/003_BRATEZAGlobalSettings/src/CCrypt.cs" |
        { read -r key; read -r iv; printf %s "$1" | openssl enc -aes-256-cbc -K "$key" -iv "$iv" -a -A; }
}
python3 "$ROOT/scripts/reg.py" 'HKLM\SOFTWARE\Ixdalin\RPS\Setup' DBType string ODBC \
    DatabaseName string RPS UserName string rps PassWord string "$(crypt rps)" SQLMode string 1
python3 "$ROOT/scripts/reg.py" 'HKCU\Control Panel\International' sShortDate string dd/MM/yyyy \
    sDate string / sTimeFormat string HH:mm:ss sTime string :
