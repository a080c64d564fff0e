#!/usr/bin/env bash
# Builds the whole program with its tests and runs the tests under Mono (they need a display: use Xvfb where there is none).
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build App.slnx -nologo -v q
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
# the tests keep their settings (Mono's registry) and files in a HOME of their own
export HOME="$(mktemp -d)"
# and so do the machine-wide settings (Mono's LocalMachine registry, where tests register the companion stand-in)
export MONO_REGISTRY_PATH="$HOME/registry"
set +e
mono "$runner" tests/App.Tests/bin/Debug/net48/App.Tests.dll -parallel none -noshadow | tee "$HOME/result.txt"
code=${PIPESTATUS[0]}
set -e
line=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$HOME/result.txt" | tail -1)
total=$(echo "$line" | sed -E 's/Total: ([0-9]+).*/\1/'); failed=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
errors=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/'); skipped=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
exit $code
