# Builds the program and its stand-ins, starts it, and runs its tests; README.md tells how.
NATIVE := $(CURDIR)/stubs/native
export MONO_IOMAP := all
export LD_LIBRARY_PATH := $(NATIVE)

.PHONY: build run test

build:
	gcc -shared -fPIC -O2 -Wall -o $(NATIVE)/libshell32.so $(NATIVE)/shell32.c -l:libgdiplus.so.0
	dotnet build tests/Styler.Tests -nologo -v quiet

# The registry store under .run/ outlives a run.
run: build
	mkdir -p .run/registry
	MONO_REGISTRY_PATH=$(CURDIR)/.run/registry mono src/bin/Debug/net48/Styler.exe

# The tests get a registry of their own, HKLM and HKCR under MONO_REGISTRY_PATH and HKCU under HOME.
test: build
	store=$$(mktemp -d) && mkdir -p $$store/machine $$store/home && \
	DOTNET_CLI_HOME=$$HOME HOME=$$store/home MONO_REGISTRY_PATH=$$store/machine \
		xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/Styler.Tests --no-build -nologo; \
	status=$$?; rm -rf $$store; exit $$status
