#!/bin/bash
# Builds every part, stand-in and the tests, then runs the tests under Mono on Xvfb.
# An argument keeps only the tests whose full name matches it (a regular expression).
cd "$(dirname "$0")"
dotnet build PoliciesManual.slnx -nologo -v:q -clp:ErrorsOnly || exit 1
cd bin && MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono Tests.exe "$@"
