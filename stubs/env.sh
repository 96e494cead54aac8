# Source this file (". stubs/env.sh"): it builds the native stand-in (cp210x.c) into stubs/lib and
# sets the environment that USBConverter needs to run on it under Mono.
# - CP210xManufacturing.dll and CP210xRuntime.dll are looked up as libCP210xManufacturing.so and
#   libCP210xRuntime.so on LD_LIBRARY_PATH; the first is a link to the second, so both names load
#   one library and share its handles.
# - Mono's own config sends kernel32.dll to the process itself, so CreateFile is found only when
#   the library is preloaded (LD_PRELOAD).
# - MONO_IOMAP=all lets the program's backslash paths work.
stubs=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
mkdir -p "$stubs/lib"
gcc -shared -fPIC -O2 -Wall -o "$stubs/lib/libCP210xRuntime.so" "$stubs/cp210x.c" || return 1
ln -sf libCP210xRuntime.so "$stubs/lib/libCP210xManufacturing.so"
export LD_LIBRARY_PATH=$stubs/lib${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}
export LD_PRELOAD=$stubs/lib/libCP210xRuntime.so
export MONO_IOMAP=all
