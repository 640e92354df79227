# Sourced by the start and test scripts. Mono's SerialPort can't use a pseudo-terminal as it is (it sets
# DTR/RTS with an ioctl a pty refuses, and a read with nothing waiting blocks for ever), so both the program
# and the stage stand-in run with a copy of Mono's config in which those two native calls do nothing.
MONO_CONFIG=$(mktemp --suffix=.config)
sed '/<dllmap dll="MonoPosixHelper"/i <dllmap dll="MonoPosixHelper" os="!windows"><dllentry dll="libc.so.6" name="set_signal" target="abs"/><dllentry dll="libc.so.6" name="poll_serial" target="abs"/></dllmap>' /etc/mono/config > "$MONO_CONFIG"
export MONO_CONFIG
