#!/usr/bin/env bash
# Builds the program, the stand-ins in stubs/ and the tests, then runs all tests. The tests need
# a display (run this under xvfb-run), socat, and the report server stand-in, which this starts.
# They run one at a time: libgdiplus, which draws the forms and charts, is not thread-safe.
set -euo pipefail
cd "$(dirname "$0")"

gcc -shared -fPIC -o stubs/pty_modem_lines.so stubs/pty_modem_lines.c -ldl
dotnet build stubs/ReportServer/ReportServer.vbproj
dotnet build tests/TreeSensorLive.Tests.vbproj
[ "${1:-}" = "--no-test" ] && exit 0

mono stubs/ReportServer/bin/Debug/net48/ReportServer.exe &
server=$!
trap 'kill $server' EXIT
for i in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/8733) 2>/dev/null && break; sleep 0.2; done

packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
MONO_IOMAP=all LD_PRELOAD="$PWD/stubs/pty_modem_lines.so" timeout 300 \
  mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/TreeSensorLive.Tests.dll -parallel none
