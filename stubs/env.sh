# Sourced by start.sh and tests/run.sh: puts CXSetup's stand-ins where it finds them (the
# commands on PATH, libkernel32.so on LD_LIBRARY_PATH) and starts the CUPS server when none runs.
stubs=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
gcc -shared -fPIC -O2 -o "$stubs/kernel32/libkernel32.so" "$stubs/kernel32/kernel32.c"
export PATH="$stubs/bin:$PATH"
export LD_LIBRARY_PATH="$stubs/kernel32${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    cupsd
    for n in 1 2 3 4 5 6 7 8 9 10; do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
fi
