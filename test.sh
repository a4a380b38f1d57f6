#!/usr/bin/env bash
# Builds every project and runs every test project under Mono and Xvfb.
# Ends with "N passed, N failed" and exits non-zero on a failure.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build PracticalOES.sln -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
rm -rf test-results && mkdir -p test-results
# The programs' registry settings go to a registry of the run's own.
export MONO_REGISTRY_PATH="$PWD/test-results/registry"
# One X display of the run's own for all test projects, kept up between them (-noreset).
for n in $(seq 90 140); do
  [ -e "/tmp/.X$n-lock" ] && continue
  Xvfb ":$n" -screen 0 1366x768x24 -nolisten tcp -noreset >/dev/null 2>&1 &
  xvfb=$!
  for i in $(seq 50); do [ -S "/tmp/.X11-unix/X$n" ] && break; sleep 0.1; done
  sleep 0.5; kill -0 $xvfb 2>/dev/null && break
done
trap 'kill $xvfb 2>/dev/null' EXIT
export DISPLAY=":$n"
passed=0; failed=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  name=$(basename "$dll" .dll)
  rm -f "test-results/$name.xml"
  timeout 1200 mono "$runner" "$dll" -noshadow -parallel none -xml "test-results/$name.xml"
  if [ -f "test-results/$name.xml" ]; then
    p=$(grep -o '<assembly [^>]*' "test-results/$name.xml" | grep -o ' passed="[0-9]*"' | grep -o '[0-9]*')
    f=$(grep -o '<assembly [^>]*' "test-results/$name.xml" | grep -o ' failed="[0-9]*"' | grep -o '[0-9]*')
    passed=$((passed + ${p:-0})); failed=$((failed + ${f:-1}))
  else
    echo "$name: the runner ended without results"; failed=$((failed + 1))
  fi
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]
