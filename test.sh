#!/usr/bin/env bash
# Builds and starts the page (start.sh), runs the tests in tests/ against it, then stops what it started.
set -e
cd "$(dirname "$0")"
./start.sh
trap './start.sh stop' EXIT
dotnet test tests
