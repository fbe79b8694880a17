#!/usr/bin/env bash
# bash run.sh test:  installs what is missing, builds, and runs every test under Xvfb.
# bash run.sh start: the same install and build, then starts PMUpdater under Mono on $DISPLAY.
# Both serve updates.example from the update-server stand-in (stubs/UpdateServer) through http_proxy.
set -eu
cd "$(dirname "$0")"
missing=$(for p in mono-runtime mono-devel libmono-system-windows-forms4.0-cil libmono-system-xml-linq4.0-cil xvfb xauth; do
  dpkg -s "$p" >/dev/null 2>&1 || echo "$p"; done)
if [ -n "$missing" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing
fi
# The tests' build builds PMUpdater and the EjectMediaByLetter stand-in too
dotnet build -c Release tests/PMUpdater.Tests.vbproj
dotnet build -c Release stubs/UpdateServer/UpdateServer.vbproj
port=${PORT:-8765}
export MONO_IOMAP=all http_proxy=http://127.0.0.1:$port
mono stubs/UpdateServer/bin/Release/net48/UpdateServer.exe "$port" stubs/UpdateServer/www &
trap "kill $!" EXIT
until (exec 3<>"/dev/tcp/127.0.0.1/$port" && printf 'GET / HTTP/1.0\r\n\r\n' >&3) 2>/dev/null; do sleep 0.2; done
case "${1:-}" in
  test)
    # One process a test: one frmMain a process, as in the program (see tests/Helpers.vb)
    # The runner beside the tests: My.Application.Info.DirectoryPath is the runner's folder
    cp "$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')"xunit.runner.console/2.9.3/tools/net48/* tests/bin/Release/net48/
    passed=0 failed=0
    for name in $(grep -ho '<Fact> Sub [A-Za-z]*' tests/*.vb | cut -d' ' -f3); do
      if xvfb-run -a mono tests/bin/Release/net48/xunit.console.exe tests/bin/Release/net48/PMUpdater.Tests.dll -appdomains denied -method "*.$name"; then
        passed=$((passed + 1))
      else
        failed=$((failed + 1))
      fi
    done
    echo "$passed passed, $failed failed"
    [ "$failed" -eq 0 ] ;;
  start)
    mono src/bin/Release/net48/PMUpdater.exe ;;
  *)
    echo "usage: bash run.sh test|start" >&2; exit 2 ;;
esac
