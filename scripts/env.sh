# Sourced by scripts/test.sh and scripts/start.sh. Installs what a fresh machine lacks, builds the
# solution, starts Xvfb and sets the run's settings; each part's settings and stand-ins are in
# scripts/setup.d/*.sh, sourced last. What it starts in the background ends with the script.
set -e
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
RUN=$ROOT/.run
mkdir -p "$RUN"
missing=()
command -v mono >/dev/null || missing+=(mono-devel)
command -v Xvfb >/dev/null || missing+=(xvfb)
if [ ${#missing[@]} -gt 0 ]; then
    SUDO=; [ "$(id -u)" = 0 ] || SUDO=sudo
    $SUDO apt-get update -q
    DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y -q --no-install-recommends "${missing[@]}"
fi
trap 'kill $(jobs -p) 2>/dev/null || true' EXIT
if [ -z "$DISPLAY" ]; then
    rm -f "$RUN/display"
    Xvfb -displayfd 3 -screen 0 1280x1024x24 -nolisten tcp 3>"$RUN/display" 2>"$RUN/xvfb.log" &
    while [ ! -s "$RUN/display" ]; do sleep 0.1; done
    export DISPLAY=:$(cat "$RUN/display")
fi
# A free port on 127.0.0.1 for a stand-in server (runs of several checkouts may share the machine).
free_port() {
    python3 -c 'import socket; s = socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])'
}
export MONO_REGISTRY_PATH=$RUN/registry MONO_IOMAP=all PATH=$ROOT/stubs/cmd:$PATH
dotnet build "$ROOT/RPS.sln" -nologo -v q -clp:ErrorsOnly
for setup in "$ROOT"/scripts/setup.d/*.sh; do
    . "$setup"
done
