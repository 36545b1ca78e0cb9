#!/usr/bin/env bash
# Serves the site (scripts/start.sh), then runs the tests against it and its database.
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/start.sh
dotnet test tests/App.Tests
