# Sourced by test.sh and start.sh: installs what is missing, builds everything, builds the user32
# stand-in and makes a display (Xvfb) when there is none. Whatever it starts ends with the shell.
set -e
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
BUILD="$ROOT/build"
mkdir -p "$BUILD/stubs"

missing=()
command -v mono >/dev/null && command -v mcs >/dev/null || missing+=(mono-devel)
command -v Xvfb >/dev/null || missing+=(xvfb)
command -v gcc >/dev/null || missing+=(gcc)
if [ ${#missing[@]} -gt 0 ]; then
  apt-get update -q >/dev/null
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q "${missing[@]}" >/dev/null
fi

dotnet build "$ROOT/DbAdmin.sln" -nologo -v q

gcc -shared -fPIC -O2 -o "$BUILD/stubs/libUser32.so" "$ROOT/stubs/user32/user32.c"
cp "$BUILD/stubs/libUser32.so" "$BUILD/stubs/libuser32.so"
export LD_LIBRARY_PATH="$BUILD/stubs${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
export MONO_IOMAP=all

PIDS=()
cleanup() { for p in "${PIDS[@]}"; do kill "$p" 2>/dev/null || true; done; }
trap cleanup EXIT
if [ -z "${DISPLAY:-}" ]; then
  n=90
  while [ -e "/tmp/.X11-unix/X$n" ] || [ -e "/tmp/.X$n-lock" ]; do n=$((n + 1)); done
  Xvfb ":$n" -screen 0 1280x900x24 >/dev/null 2>&1 &
  PIDS+=($!)
  export DISPLAY=":$n"
  sleep 1
fi
