# Sourced by start.sh and test.sh: what a Windows machine with the product installed gives the
# wizard, here set up from the stand-ins in stubs/ (see README.md).
here=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
work=$here/run
mkdir -p "$work"
export MONO_IOMAP=all
export FONTCONFIG_FILE=$here/stubs/fonts/fonts.conf
# The payment server stand-in's certificate for localhost, made once and trusted for the
# wizard's Mono in a trust store of its own (Mono's user store is under XDG_CONFIG_HOME).
export DALDALIN_CERTIFICATE=$work/localhost.pfx
if [ ! -f "$DALDALIN_CERTIFICATE" ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=localhost -addext subjectAltName=DNS:localhost \
        -keyout "$work/localhost.key" -out "$work/localhost.pem" 2>/dev/null
    # Mono cannot read OpenSSL 3's default PKCS#12.
    openssl pkcs12 -export -legacy -in "$work/localhost.pem" -inkey "$work/localhost.key" -out "$DALDALIN_CERTIFICATE" -passout pass:
fi
XDG_CONFIG_HOME=$work/config cert-sync --quiet --user "$work/localhost.pem"
export no_proxy=localhost
# The browser stand-in, and the file where it records each address it is asked to open. Mono
# 6.8 reaches it only through the shell-execute stand-in, which the mono commands preload.
export PATH=$here/stubs/browser:$PATH
export DALDALIN_BROWSER_LOG=$work/browser.log
gcc -shared -fPIC -o "$work/libshellexecute.so" "$here/stubs/browser/shellexecute.c" -ldl
# What the mono commands that run the wizard take beside the exports above.
wizard_env=(XDG_CONFIG_HOME="$work/config" LD_PRELOAD="$work/libshellexecute.so")
