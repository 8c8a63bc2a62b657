# Builds the stand-ins of stubs/ into stubs/bin and the program; `make test` also runs the tests.
B = stubs/bin
STUBS = $(B)/libkernel32.so $(B)/libserialline.so $(B)/Race_Steam $(B)/lightbox
XUNIT = $(HOME)/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
RUN = LD_LIBRARY_PATH=$(CURDIR)/$(B) LD_PRELOAD=$(CURDIR)/$(B)/libserialline.so mono

build: $(STUBS)
	dotnet build src

$(B)/lib%.so: stubs/%.c
	mkdir -p $(B) && gcc -shared -fPIC -O2 -o $@ $< -ldl

$(B)/Race_Steam: stubs/race07.c
	mkdir -p $(B) && gcc -O2 -o $@ $<

$(B)/lightbox: stubs/lightbox.c
	mkdir -p $(B) && gcc -O2 -o $@ $<

test: $(STUBS)
	dotnet build tests
	HOME=$$(mktemp -d) xvfb-run -a unshare -m sh -c 'mount --bind /dev/null /dev/ttyS0 && $(RUN) $(XUNIT) tests/bin/Debug/net48/Tests.dll'

.PHONY: build test
