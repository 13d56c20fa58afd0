#!/bin/sh
# Stand-in for a running CAD program: runs a copy of sleep under the name that fMain looks for.
# Usage: stubs/fake-cad.sh acad|bricscad [seconds]
dir=$(mktemp -d)
cp "$(command -v sleep)" "$dir/$1"
exec "$dir/$1" "${2:-3600}"
