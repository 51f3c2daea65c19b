#!/usr/bin/env bash
# "bash run.sh" builds Tiny Weather and starts it on the weather-service stand-in (stubs/WeatherService);
# "bash run.sh test" builds it and runs the tests under Xvfb. Both install what the machine lacks.
set -euo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || [ ! -e /usr/lib/libgdiplus.so ]; then
  apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y mono-devel libgdiplus xvfb
fi
if [ "${1:-}" = test ]; then
  dotnet build tests
  runner=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3" -path '*net48/xunit.console.exe')
  # The settings test saves My.Settings: keep that out of the user's own.
  XDG_DATA_HOME=$(mktemp -d) xvfb-run -a mono "$runner" tests/bin/Debug/net48/Tests.dll -parallel none -noshadow
else
  dotnet build src
  dotnet build stubs/WeatherService
  exec 3< <(exec mono stubs/WeatherService/bin/Debug/net48/WeatherService.exe 0)
  stub=$!
  read -r port <&3
  http_proxy=http://127.0.0.1:$port mono src/bin/Debug/net48/WindowsApplication1.exe || true
  kill $stub
fi
