# Sourced by ./start and tests/run: what the program needs from stubs/ under Mono. It builds the
# user32 stand-in, sends every spelling of user32.dll to it, lets the program's backslash paths
# work (MONO_IOMAP), adds the Tahoma of Debian's fonts-wine to fontconfig (fonts.conf) and makes the
# program folder, as an install would.
stubs=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
mkdir -p "$stubs/user32/lib"
if [ ! "$stubs/user32/lib/libuser32.so" -nt "$stubs/user32/user32.c" ]; then
  gcc -shared -fPIC -o "$stubs/user32/lib/libuser32.so" "$stubs/user32/user32.c" -lX11 -lpthread
fi
{ sed '/<\/configuration>/d' /etc/mono/config
  echo "  <dllmap dll=\"i:user32.dll\" target=\"$stubs/user32/lib/libuser32.so\"/>"
  echo "</configuration>"; } > "$stubs/user32/lib/mono.config"
export MONO_CONFIG=$stubs/user32/lib/mono.config MONO_IOMAP=all FONTCONFIG_FILE=$stubs/fonts.conf
mkdir -p "$HOME/Northwind Addons/PSTC for GRL3 + GR2A"
