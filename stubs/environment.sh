# Sourced by start.sh and test.sh: what a Windows machine with the product installed gives the
# wizard, here set up from the stand-ins in stubs/ (see README.md).
here=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
work=$here/run
mkdir -p "$work"
export MONO_IOMAP=all
export FONTCONFIG_FILE=$here/stubs/fonts/fonts.conf
