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
    export DISPLAY=:99
    [ -e /tmp/.X11-unix/X99 ] || { Xvfb :99 -screen 0 1280x1024x24 -nolisten tcp >"$RUN/xvfb.log" 2>&1 & sleep 1; }
fi
export MONO_REGISTRY_PATH=$RUN/registry MONO_IOMAP=all PATH=$ROOT/stubs/cmd:$PATH
dotnet build "$ROOT/RPS.sln" -nologo -v q -clp:ErrorsOnly
for setup in "$ROOT"/scripts/setup.d/*.sh; do
    . "$setup"
done
