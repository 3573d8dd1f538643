#!/bin/bash
# Builds every part and runs all the tests, starting what they need: the stand-in database, the book search's
# host, and an Xvfb screen for the forms.
set -e
cd "$(dirname "$0")/.."
dotnet build tests
bash WebSamp0507/host/start.sh
MONO_IOMAP=all xvfb-run -a dotnet test tests --no-build
