# make test: builds everything and runs all tests. make start: builds and starts the program.
# Both run under Mono with what the program needs from stubs/ (see README.md).
SHELL := /bin/bash
OUT := $(CURDIR)/out
XUNIT = $(shell dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
# The vendor server stand-in, reached through http_proxy; the browser stand-in, on PATH.
PORT := 8642
SERVER := mono VendorServer.exe $(PORT)
WAIT_SERVER := for i in $$(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/$(PORT)) 2>/dev/null && break; sleep 0.1; done
RUN_ENV := MONO_IOMAP=all LD_LIBRARY_PATH=$(OUT) http_proxy=http://127.0.0.1:$(PORT) no_proxy= \
	PATH=$(CURDIR)/stubs/browser:$(PATH)

.PHONY: build test start

build:
	dotnet build tests/BPFrame.Tests.vbproj -o $(OUT) -nologo -v q
	dotnet build stubs/server/VendorServer.vbproj -o $(OUT) -nologo -v q
	gcc -O2 -shared -fPIC -o $(OUT)/libwinmm.so stubs/winmm/winmm.c

test: build
	rm -rf $(OUT)/home && mkdir -p $(OUT)/home && cp stubs/server/goods.xml $(OUT)/home/
	cd $(OUT) && { $(SERVER) home/goods.xml 2>home/server.log & trap "kill $$!" EXIT; $(WAIT_SERVER); \
		HOME=$(OUT)/home GOODS_FILE=$(OUT)/home/goods.xml $(RUN_ENV) xvfb-run -a -s "-screen 0 1024x768x24" \
		mono $(XUNIT) BPFrame.Tests.dll -parallel none -noshadow | tee test.log; }
	@awk '/Total:/ { gsub(",", ""); print "tests: " $$3 - $$7 - $$9 " passed, " $$7 + $$5 " failed" }' $(OUT)/test.log
	@grep -q "Failed: 0" $(OUT)/test.log && grep -q "Errors: 0" $(OUT)/test.log

start: build
	cd $(OUT) && { $(SERVER) & trap "kill $$!" EXIT; $(WAIT_SERVER); $(RUN_ENV) mono BPFrame.exe; }
