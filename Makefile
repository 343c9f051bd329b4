# Builds the native stand-ins, then the .NET programs and tests; `make test` runs the tests.
STUBS    = user32 gdi32 netlib40 pdfxc shell32 xcpro40 xcscan40
PROJECTS = 001_PDFXC/example/Example.csproj 005_ScanerDemoPDFXC/src/ScanerDemoPDFXC.vbproj 007_XCProDemoaspnet/src/XCProDemo_aspnet.csproj stubs/webhost/WebHost.csproj 006_XcPro40Demo/src/XcPro40Demo.vbproj 003_IxneTro/src/IxneTroCS.csproj 004_IxneTro/src/IxneTro.vbproj 002_NetMail/src/NetMail.vbproj 008_XCPro40Demo/src/XCPro40DemoCS.csproj tests/CsTests/CsTests.csproj tests/VbTests/VbTests.vbproj
TESTS    = tests/CsTests/bin/Debug/net48/CsTests.dll tests/VbTests/bin/Debug/net48/VbTests.dll
RUNNER   = $(HOME)/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
LIBS_netlib40 = -lcurl
LIBS_pdfxc    = -lhpdf -lm -Lstubs/lib -lgdi32
LIBS_xcpro40  = -lqpdf -lcrypto $(shell pkg-config --cflags --libs poppler-cpp Magick++)
export MONO_IOMAP = all
export LD_LIBRARY_PATH := $(CURDIR)/stubs/lib:$(LD_LIBRARY_PATH)

all: $(STUBS:%=stubs/lib/lib%.so) stubs/lib/libixclib30.so
	for p in $(PROJECTS); do dotnet build -nologo -v q $$p || exit 1; done

# pdfxc reads bitmaps back from gdi32.
stubs/lib/libpdfxc.so: stubs/lib/libgdi32.so

stubs/lib/lib%.so: stubs/%/*.c
	mkdir -p stubs/lib
	$(CC) -shared -fPIC -O2 -Wall -o $@ $(filter %.c,$^) $(LIBS_$*)

# ixclib30 is the same library as xcpro40, loaded once: its image pages are xcpro40's.
stubs/lib/libixclib30.so: stubs/lib/libxcpro40.so
	ln -sf libxcpro40.so $@

stubs/lib/lib%.so: stubs/%/*.cpp
	mkdir -p stubs/lib
	$(CXX) -std=c++17 -shared -fPIC -O2 -Wall -fvisibility=hidden -o $@ $^ $(LIBS_$*)

test: all
	@xvfb-run -a -s '-screen 0 1280x1024x24 -noreset' sh -c 'for t in $(TESTS); do mono $(RUNNER) $$t -parallel none -noappdomain; done' | tee test.log; \
	awk -v runs=$(words $(TESTS)) '/Total:/ { gsub(",", ""); n++; t += $$3; f += $$5 + $$7 } \
	  END { if (n < runs) f++; printf "%d passed, %d failed\n", t - f, f; exit (f > 0 || t == 0) }' test.log

.PHONY: all test
