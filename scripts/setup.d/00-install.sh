# The install folder that 006 RPSElevation finds through Setup\InstallPath: bin is the start's
# build output, USBDrivers holds the dpinst stand-in.
INSTALL=$RUN/install
mkdir -p "$INSTALL/USBDrivers/US1B"
ln -sfn "$ROOT/ramvmain/bin/Debug/net48" "$INSTALL/bin"
for arch in x64 x86; do
    ln -sfn "$ROOT/stubs/dpinst/bin/Debug/net48" "$INSTALL/USBDrivers/US1B/$arch"
done
python3 "$ROOT/scripts/reg.py" 'HKLM\SOFTWARE\Ixdalin\RPS\Setup' InstallPath string "$INSTALL"
