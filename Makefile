# make test: builds everything and runs all tests. make start: builds and starts the program.
# Both run under Mono with what the program needs from stubs/ (see README.md).
OUT := $(CURDIR)/out
XUNIT := $(HOME)/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
RUN_ENV := MONO_IOMAP=all LD_LIBRARY_PATH=$(OUT)

.PHONY: build test start

build:
	dotnet build tests/BPFrame.Tests.vbproj -o $(OUT) -nologo -v q

test: build
	rm -rf $(OUT)/home && mkdir -p $(OUT)/home
	cd $(OUT) && HOME=$(OUT)/home $(RUN_ENV) xvfb-run -a -s "-screen 0 1024x768x24" \
		mono $(XUNIT) BPFrame.Tests.dll -parallel none -noshadow | tee $(OUT)/test.log
	@awk '/Total:/ { gsub(",", ""); print "tests: " $$3 - $$7 - $$9 " passed, " $$7 + $$5 " failed" }' $(OUT)/test.log
	@grep -q "Failed: 0" $(OUT)/test.log && grep -q "Errors: 0" $(OUT)/test.log

start: build
	cd $(OUT) && $(RUN_ENV) mono BPFrame.exe
