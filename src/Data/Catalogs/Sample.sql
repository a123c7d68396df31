-- The sample question catalogue; the build makes it into Catalogs/Sample.sdf with sqlite3.
CREATE TABLE Config (ConfigName TEXT, "Option" TEXT);
INSERT INTO Config VALUES ('Classes', 'B;A');
INSERT INTO Config VALUES ('CreatorName', 'JallaVo');
INSERT INTO Config VALUES ('CreatorAbout', 'A small catalogue that ships with the program.');
INSERT INTO Config VALUES ('QuestionsName', 'Sample Catalogue');
INSERT INTO Config VALUES ('QuestionsInformation', 'Eight questions for the classes B and A.');
INSERT INTO Config VALUES ('PassedRule', '1-5;2-6');
INSERT INTO Config VALUES ('QuestionMixtureCount', '4');

CREATE TABLE QuestionMixture (QuestionNumber INTEGER, QuestionID TEXT, Picture TEXT);
INSERT INTO QuestionMixture VALUES (1, '1.%', 'yes');
INSERT INTO QuestionMixture VALUES (2, '1.%', 'no');
INSERT INTO QuestionMixture VALUES (3, '2.%', 'any');
INSERT INTO QuestionMixture VALUES (4, '%', 'any');

CREATE TABLE Questions (ID INTEGER PRIMARY KEY, QuestionID TEXT, QuestionType TEXT, Annex TEXT, Category TEXT, Topic TEXT, Classes TEXT, Question TEXT, Answer1 TEXT, Answer2 TEXT, Answer3 TEXT, MistakePoints INTEGER, AnswerByte INTEGER, Picture BLOB);
INSERT INTO Questions VALUES (1, '1.01', 'Multiple Choice', '', 'Basic', 'Signs', 'A;B', 'What does this sign mean?', 'No vehicles of any kind', 'Parking allowed', 'The road ends', 4, 1, X'ffd8ffe000104a46494600010100000100010000ffdb004300140e0f120f0d14121012171514181e32211e1c1c1e3d2c2e243249404c4b47404645505a736250556d5645466488656d777b8182814e608d978c7d96737e817cffdb0043011517171e1a1e3b21213b7c5346537c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7cffc00011080028003c03012200021101031101ffc4001a000100030101010000000000000000000000040506020301ffc40031100002020102030505090100000000000001020003040511061221133132416114517181912223425262a1b1c1d1f0ffc400190100020301000000000000000000000000020300010504ffc40020110002020104030100000000000000000001020003310411132112224132ffda000c03010002110311003f00d9c44e6cb16aadec73b2a02c4fa0924ccf3cacba30eaed322c08be5bf79f8094b6f1552adb538cee3decc17fd94f65993ae6a402f7b1d9549e88b3418fc3785526d773dcde6492a3e4044793bfe71353828d381cddb1f8231388f0ef609686a18f9b755facb70411b83b83335aa70e2d54b5d84cc7946ed5b75e9e87fa9f7867516ed3d8ad6dd48deb27cbde25abb03e2d02dd3d4f59b6838c89a58888e99d12bf5c2c348c929dfca07cb71bfed2c279df52df45953f85d4a9f9ca2371b43ad82b863f0ccdf0904edf258f8c2803e1bf5fea6a261e8b2fd13533ccbbb27d965f275ffbacd4e3eb581909cc3216b3e6b61e5222aa6006c6686ba976b3917b064f988c3d935fac51e1191b2edf977ff25d6a9c434574b5786dda5ac36e71dcbebea641e18c16b327dadc115d7b853ef694e43300216991a8a5deceb713571111f32a222249244cfd371f50ac2dea798785d7a11286de16bc37dce456c3f582bfc6f1101915b33a6ad55b50d94f5246270ba2b06cbbb9c0fc08361f597f5d69556a95a85451b000741112d542e205b7d969f733a88885133fffd9');
INSERT INTO Questions VALUES (2, '1.02', 'Multiple Choice', '', 'Basic', 'Right of way', 'A;B', 'Who goes first at a crossing without signs?', 'Traffic from the right', 'Traffic from the left', 'The faster vehicle', 4, 1, NULL);
INSERT INTO Questions VALUES (3, '2.01', 'Multiple Choice', '', 'Basic', 'Distance', 'A;B', 'What matters when you follow another vehicle?', 'Keeping enough distance to stop', 'Staying close behind it', 'Watching the road ahead of it', 3, 5, NULL);
INSERT INTO Questions VALUES (4, '2.02', 'Multiple Choice', '', 'Special', 'Signs', 'B', 'What does this sign tell you?', 'A parking place', 'A priority road', 'A one way street', 3, 1, X'ffd8ffe000104a46494600010100000100010000ffdb004300140e0f120f0d14121012171514181e32211e1c1c1e3d2c2e243249404c4b47404645505a736250556d5645466488656d777b8182814e608d978c7d96737e817cffdb0043011517171e1a1e3b21213b7c5346537c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7c7cffc00011080028003c03012200021101031101ffc400190001010101010100000000000000000000000604050703ffc400321000000403030a05050100000000000000000102030405110612b21316213536415161748215315354921422a3d1d271ffc400190100020301000000000000000000000000000102030504ffc400221100020202010305000000000000000000000102030411121331f014213271b1ffda000c03010002110311003f00b3000001ce8a9ecba0e216c4444dc7514bc9b8a3a54abb8b98f8e73ca3ddfe25fe8495a9da08aecc0435caacb788cbda8bfacc9e52bf6e4ab4a19979d790d6f498f1aa365926b7af3b15f27bd228b39e51eeff0012ff0043740c7434c1937611cca209574cee9969d07bff00d21e7d3b9578445a18cb65af364bbd76eef32a799f0151627543dd41e14885f8b5429ea56dbf3e86a4dbd328800066130000003ceed4ed0457660215b65b67e17bf19892b53b4115d98087524b69a0e5f2b6615e69f52dbbd53425265a5467c798dcbeb9d98b0505bedf8549ea4ccd6db5bb5d396250ebd89d50f7507852272d14cd99ac721f874b894a5a24192c888eb533dc67c451d89d50f7507852237c5c70d27dfd86be4510000c52c00000038b1f6660e6118e453cebe95b94a9214922d0445c390cf9992ff5a2be49fe400742caba2b4a42e286664bfd68af927f91d595cb19954329887538a4a966b3359919d6845b88b80008cefb6c5c652da0492368000a467fffd9');
INSERT INTO Questions VALUES (5, '1.03', 'Multiple Choice', '', 'Special', 'Lights', 'B', 'When must you switch on the dipped headlights?', 'At night', 'In fog', 'Only on motorways', 4, 3, NULL);
INSERT INTO Questions VALUES (6, '2.03', 'Multiple Choice', '', 'Special', 'Clothing', 'A', 'What should a motorcyclist wear?', 'A helmet', 'Gloves and boots', 'Shorts', 3, 3, NULL);
INSERT INTO Questions VALUES (7, '3.01', 'Multiple Choice', '', 'Basic', 'Children', 'A;B', 'A school bus stops with flashing lights. What do you do?', 'Pass at walking speed', 'Overtake it quickly', 'Expect children to cross', 5, 5, NULL);
INSERT INTO Questions VALUES (8, '3.02', 'Multiple Choice', '', 'Basic', 'Speed', 'A;B', 'What is the speed limit in towns unless signs say otherwise?', '50 km/h', '70 km/h', '30 km/h', 3, 1, NULL);

CREATE TABLE LicencePlates (LicencePlate TEXT, City TEXT);
INSERT INTO LicencePlates VALUES ('B', 'Berlin');
INSERT INTO LicencePlates VALUES ('BI', 'Bielefeld');
INSERT INTO LicencePlates VALUES ('BN', 'Bonn');
INSERT INTO LicencePlates VALUES ('F', 'Frankfurt am Main');
INSERT INTO LicencePlates VALUES ('HB', 'Bremen');
INSERT INTO LicencePlates VALUES ('HH', 'Hamburg');
INSERT INTO LicencePlates VALUES ('K', 'Köln');
INSERT INTO LicencePlates VALUES ('M', 'München');
