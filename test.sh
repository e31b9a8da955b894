#!/usr/bin/env bash
# The test command: installs what is missing, makes the database, builds, serves the site (start.sh) and runs the tests.
set -euo pipefail
cd "$(dirname "$0")"
bash start.sh
dotnet test tests -nologo
