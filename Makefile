# Builds the program and its stand-ins, starts it, and runs its tests; README.md tells how.
NATIVE := $(CURDIR)/stubs/native
EXPLORER := $(CURDIR)/stubs/explorer/bin/Debug/net48
export MONO_IOMAP := all
export LD_LIBRARY_PATH := $(NATIVE)
export PATH := $(EXPLORER):$(PATH)

.PHONY: build run test

build:
	gcc -shared -fPIC -O2 -Wall -o $(NATIVE)/libshell32.so $(NATIVE)/shell32.c -l:libgdiplus.so.0
	gcc -shared -fPIC -O2 -Wall -o $(NATIVE)/libuser32.so $(NATIVE)/user32.c
	dotnet build stubs/explorer -nologo -v quiet
	chmod +x $(EXPLORER)/explorer.exe
	dotnet build tests/Styler.Tests -nologo -v quiet

# The registry store under .run/ outlives a run; the stand-in registry fills in what it lacks.
run: build
	mkdir -p .run/registry
	sh stubs/registry.sh .run/registry $$HOME/.mono/registry
	MONO_REGISTRY_PATH=$(CURDIR)/.run/registry mono src/bin/Debug/net48/Styler.exe

# The tests get a registry of their own, HKLM and HKCR under MONO_REGISTRY_PATH and HKCU under HOME.
test: build
	store=$$(mktemp -d) && sh stubs/registry.sh $$store/machine $$store/home/.mono/registry && \
	DOTNET_CLI_HOME=$$HOME HOME=$$store/home MONO_REGISTRY_PATH=$$store/machine \
		xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/Styler.Tests --no-build -nologo; \
	status=$$?; rm -rf $$store; exit $$status
